Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports TortenixCoreVM = Tortenix.Core.ViewModels


Partial Public Class VenueRoomViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ParentCollection As VenueRoomViewModelCollection
    Public Property ParentCollection As VenueRoomViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As VenueRoomViewModelCollection)
            ' The base class is passed an empty property name, so the change notification is
            ' raised here explicitly. Setting ParentListCollection keeps the base class
            ' pointing at the same collection as this typed property.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is a typed view over ItemModelBase, so both names share one model.
    ''' </summary>
    Public Shadows Property ItemModel As VenueRoomModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As VenueRoomModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region " VenueRoom Field Property "
    <VSEditor("tblVenueRoom", "VenueRoom")>
    Public Overloads Property VenueRoom As System.Guid
        Get
            ' The value comes from design mode first, then the loaded model, then the "ID"
            ' column of the lookup row. With none of these, Nothing yields Guid.Empty.
            If [isDesignMode] Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VenueRoom
                Else
                    If LKVenueRoomViewModel IsNot Nothing Then
                        Return LKVenueRoomViewModel.GetValue(Of System.Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Guid)

            ' The old value is read before the change so PropertyModified gets the previous
            ' value. ItemModel must not be Nothing here, unlike in the getter.
            Dim lvOldValue = ItemModel.VenueRoom
            If MyBase.ChangePropertyValue(ItemModel.VenueRoom, value, NameOf(VenueRoom)) Then
                RaisePropertyChanged(NameOf(VenueRoom))
            End If
            ' The item is flagged modified even when ChangePropertyValue reports no change, so
            ' assigning the same value still counts as an edit.
            ItemModel.MarkAsModified()
            ' Only an attached item marks its collection as modified. A detached item is not
            ' in vmList, so it leaves the collection's flag alone.
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            PropertyModified(NameOf(VenueRoom), lvOldValue, True)

        End Set
    End Property

    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim lvValue As String = ""
            ' When no user label is defined, the text is looked up by field name, with "Venue
            ' Room" as the default.
            If UserGetLabelDsc(NameOf(VenueRoom), lvValue) = False Then
                lvValue = GetTextString(NameOf(VenueRoom), "Venue Room")
            End If
            Return lvValue
        End Get
    End Property

    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueRoom))
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    '---------------------------------------------------------------------------
                    '   Viewmode whether to display if it has no value    
                    '---------------------------------------------------------------------------
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            ' This is reached only for a visibility value other than the three handled cases,
            ' and it hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueRoom_ToolTip As String
        Get
            Dim lvTooltip = UserDefinedToolTip(NameOf(VenueRoom))
            ' The "" comparison also matches a Nothing tooltip, so both fall back to the
            ' default text.
            If lvTooltip = "" Then
                lvTooltip = "Enter VenueRoom"
            End If
            Return lvTooltip
        End Get
    End Property

#End Region

#Region " VenueID Field Property "
    <VSEditor("tblVenueRoom", NameOf(VenueID))>
    Public Property VenueID As System.Guid
        Get
            If [isDesignMode] Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VenueId
                Else
                    If LKVenueRoomViewModel IsNot Nothing Then
                        Return LKVenueRoomViewModel.GetValue(Of System.Guid)("VenueID")
                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Get
        Set(value As System.Guid)

            Dim lvOldValue = ItemModel.VenueId
            If MyBase.ChangePropertyValue(ItemModel.VenueId, value, NameOf(VenueID)) Then
                RaisePropertyChanged(NameOf(VenueID))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            PropertyModified(NameOf(VenueID), lvOldValue, True)

        End Set
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim lvValue As String = ""
            If UserGetLabelDsc(NameOf(VenueID), lvValue) = False Then
                lvValue = GetTextString(NameOf(VenueID), "Venue ID")
            End If
            Return lvValue
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID))
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    '---------------------------------------------------------------------------
                    '   Viewmode whether to display if it has no value    
                    '---------------------------------------------------------------------------
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim lvTooltip = UserDefinedToolTip(NameOf(VenueID))
            If lvTooltip = "" Then
                lvTooltip = "Enter VenueID"
            End If
            Return lvTooltip
        End Get
    End Property

#End Region

#Region " RoomDsc Field Property "
    ''' <summary>
    ''' MaxLength limits the description to 30 characters in the editor.
    ''' </summary>
    <VSEditor("tblVenueRoom", NameOf(RoomDsc), MaxLength:=30)>
    Public Property RoomDsc As String
        Get
            If [isDesignMode] Then
                Return "(RoomDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RoomDsc
                Else
                    If LKVenueRoomViewModel IsNot Nothing Then
                        Return LKVenueRoomViewModel.GetValue(Of String)("RoomDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the description can only be cleared by assigning an empty
            ' string.
            If value Is Nothing Then Return
            Dim lvOldValue = ItemModel.RoomDsc
            If MyBase.ChangePropertyValue(ItemModel.RoomDsc, value, NameOf(RoomDsc)) Then
                RaisePropertyChanged(NameOf(RoomDsc))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            PropertyModified(NameOf(RoomDsc), lvOldValue, True)

        End Set
    End Property
    Public ReadOnly Property RoomDsc_Label As String
        Get
            Dim lvValue As String = ""
            If UserGetLabelDsc(NameOf(RoomDsc), lvValue) = False Then
                lvValue = GetTextString(NameOf(RoomDsc), "Room")
            End If
            Return lvValue
        End Get
    End Property
    Public ReadOnly Property RoomDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RoomDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.StandardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    '---------------------------------------------------------------------------
                    '   Viewmode whether to display if it has no value    
                    '---------------------------------------------------------------------------
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode an empty description hides the field. VB string
                        ' equality treats Nothing as "", so a missing value is hidden too.
                        If RoomDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RoomDsc_ToolTip As String
        Get
            Dim lvTooltip = UserDefinedToolTip(NameOf(RoomDsc))
            If lvTooltip = "" Then
                lvTooltip = "Enter RoomDsc"
            End If
            Return lvTooltip
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            '---------------------------------------------------------------------------
            '   If FormWidth is specified in the view class attributes then use it, 
            '   otherwise specify a suitable size here
            '---------------------------------------------------------------------------
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            '---------------------------------------------------------------------------
            '   If FormHeight is specified in the view class attributes then use it, 
            '   otherwise specify a suitable size here
            '---------------------------------------------------------------------------
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

#End Region

    Private Property vmLK As ObservableCollection(Of ILKVenueRoomViewModel)

    ''' <summary>
    ''' The <see cref="LKVenueRoomViewModel"/> is the <see cref="ILKVenueRoomViewModel">
    ''' ViewModel</see> classed that is associated with the lookup table of this primary table. 
    ''' This section of the view model stores the lookup view model and the property associated 
    ''' with it
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property LKVenueRoomViewModel As LKVenueRoomViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Overloads ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' This returns Nothing when the item has no collection.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentRecordCardViewModel)
        End Get
    End Property

    Public Overloads ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentContainerViewModel)
        End Get
    End Property


    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="ParentCollection">
    ''' <see cref="VenueRoomViewModelCollection">Collection</see> that this viewmodel will be 
    ''' part of.
    ''' </param>
    ''' <param name="Attach">Whether the viewmodel will be added to the collection on creation
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ParentCollection As VenueRoomViewModelCollection, Attach As Boolean)
        ' Assigning through the property also sets the base ParentListCollection.
        Me.ParentCollection = ParentCollection
        Attached = Attach

        '-------------------------------------------------------------------------------------------
        '   If we specifcy this item should be attached to the parent collection...
        '   then add it to the collection, it will be filled when calling GetList from the  
        '   collection. If it is not attached, then it will presumably be added at a later 
        '   point in time from the code
        '-------------------------------------------------------------------------------------------
        If Attach Then
            ' When Attach is True, ParentCollection must not be Nothing. The item is added
            ' before initialisation runs.
            Me.ParentCollection.vmList.Add(Me)
        End If

        ' Initialisation runs after the item is attached to its collection.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Every ViewModel has an InItialize routine which sets up the viewmodel ready to do .get 
    ''' and .save calls back to the server. If any no default properties or events need to 
    ''' be defined, they happen in this routine
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0
        ItemTypeDsc = "VenueRooms"   'Set the name for the type of items to appear in messages 
        ' The menu toolbar is not built in the designer.
        If [isDesignMode] = False Then
            DefineMenuToolBar()
        End If

    End Sub


    Protected Overrides Sub LoadLinkedTables()

    End Sub

    Protected Overrides Sub InitLookupViewModel()

        ' The lookup view model starts with an empty lookup model. LKVenueRoomViewModel
        ' returns whatever is assigned to LKViewModel here.
        Dim lvVM As New LKVenueRoomViewModel() With {
            .LKVenueRoomModel = New LKVenueRoomModel
            }
        LKViewModel = lvVM

    End Sub

#Region " Design Mode Support "
    '-------------------------------------------------------------------------------------------
    '   This section provides a number of property and methods to provide an example of how
    '   this viewmodel might be populated when using the window in design mode in the
    '   Visual Studio WPF Editor
    '-------------------------------------------------------------------------------------------

    Public Shared ReadOnly Property VenueRoomViewModel_DesignMode As VenueRoomViewModel
        Get
            ' The design-time instance is attached to a new, empty collection and given an
            ' empty model, so its property setters have a model to write to.
            Dim lvVM As New VenueRoomViewModel(New VenueRoomViewModelCollection, True)
            lvVM.ItemModelBase = New VenueRoomModel

            Return lvVM
        End Get
    End Property

#End Region


    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the overload below loads whatever Me.ID holds.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a default reply comes back without contacting the server.
        ' IncludeDependantsMask is still stored first.
        If UpdateRequired() = False Then
            Return New ServerReplyContext
        End If

        '-----------------------------------------------------------------------------------
        '   If linked tables are not required, then set IncludeDependantsMask to false
        '-----------------------------------------------------------------------------------

        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookups()
        End If

        BeforeGetItem()

        Dim lvProxy As New VenueRoomProxy
        Dim lvReply = Await lvProxy.GetVenueRoomAsync(ID, False)

        If lvReply.Success Then

            ' The server can report success with no model. That is turned into a failure
            ' carrying a not-found message, so callers only need to check Success.
            If lvReply.Model Is Nothing Then
                lvReply.ResultInformation = ""
                lvReply.Success = False
                lvReply.ErrorContext = New ErrorContext($"VenueRoom with ID {ID} not found", "", "")
                Return lvReply.ToServerReplyContext
            End If

            ' The model is assigned before LoadLinkedTables and AfterGetItem so that both see
            ' the freshly loaded data.
            ItemModel = lvReply.Model

            LoadLinkedTables()

            AfterGetItem()


            ' An empty property name tells bindings that every property changed, which is
            ' needed because ItemModel was replaced as a whole.
            RaisePropertyChanged("")
            ' Modified is reset after loading because filling from the server is not a user
            ' edit.
            Modified = False
        End If
        Return lvReply.ToServerReplyContext

    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)

        ' Each stage runs only if the previous one succeeded, and the reply from the first
        ' failing stage is returned.
        Dim lvCheck = OKToSave()
        If lvCheck.Success = False Then
            Return lvCheck
        End If

        lvCheck = Await BeforeUpdateUserCode()
        If lvCheck.Success Then
            Dim lvProxy As New VenueRoomProxy
            lvCheck = Await lvProxy.UpdateVenueRoomAsync(ItemModel, False)

            If lvCheck.Success Then
                lvCheck = Await AfterUpdateUserCode()

                If lvCheck.Success Then
                    ' Modified is cleared only after both the server update and
                    ' AfterUpdateUserCode succeed.
                    Modified = False
                    ' The sync update runs after the save has succeeded. It returns no result,
                    ' so it cannot change the reply returned to the caller.
                    Await UpdateLKData(lvProxy)

                End If

            End If

        End If

        Return lvCheck
    End Function

#Region " Sync Update Code "

    Public Async Function UpdateLKData(VenueRoomProxy As VenueRoomProxy) As Task

        ' Added or modified is checked before deleted. A model that is neither sends nothing
        ' to the sync store.
        If ItemModel.WasAddedOrModified() Then
            ' The sync model is built from the view model properties, which read from
            ' ItemModel outside design mode.
            Dim lvModel = New syncVenueRoomModel With {
                .VenueRoom = VenueRoom,
                .VenueId = VenueID,
                .RoomDsc = RoomDsc
                }
            Await VenueRoomProxy.UpdateVenueRoomToSyncAsync(True, lvModel, False)

        ElseIf ItemModel.WasDeleted Then
            ' A delete sends only the room key.
            Await VenueRoomProxy.DeleteVenueRoomToSyncAsync(True, VenueRoom, False)
        End If
    End Function

#End Region

    ''' <summary>
    ''' No lookup data is fetched here. The routine only marks lookups as loaded and always
    ''' reports success.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        '-----------------------------------------------------------------------------------
        '   This routine will carry out the following tasks:
        '   * Get a lookup of the list of items that is likely to appear frequently on
        '     display. Rather than using the GetItem routine for that item from the server
        '     this call will use a reduced dataset from the server for that lookup
        '   * Assign that value to the LKViewModel
        '-----------------------------------------------------------------------------------

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

End Class
