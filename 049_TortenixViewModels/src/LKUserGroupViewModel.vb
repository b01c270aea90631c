' Builds the user-group lookup list. LKUserGroupViewModelCollection loads group models through
' UserGroupProxy and wraps each one in an LKUserGroupViewModel that points back to the collection.
' It exposes a filtered, size-limited view that SetSelected picks the current item from, so vmLK
' must be loaded before either is used. Each LKUserGroupViewModel reads its values from the
' wrapped model, using fixed placeholders in design mode or when no model is set, and supplies
' labels and visibility flags for its fields.
Imports System.Collections.ObjectModel

Public Class LKUserGroupViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Items are kept when UserGroupDsc starts with LKFilter, ignoring case. Archived items are
    ''' dropped unless IncludeArchive is set, and at most LookupTakeNo items are returned. For
    ''' example, with filter "ad" and LookupTakeNo 50, "Admins" and "ADMIN-2" match, "Badges" does
    ''' not, and only the first 50 matches remain.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKUserGroupViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing

            ' The filtered list is built inside this Try, so an error while filtering gives
            ' Nothing.
            Try
                ' The cast works because GetFilteredLKList builds its sequence from vmLK, whose
                ' items are LKUserGroupViewModel, and returns it through the covariant
                ' IEnumerable.
                Dim filteredList As IEnumerable(Of LKUserGroupViewModel) = DirectCast(GetFilteredLKList(), IEnumerable(Of LKUserGroupViewModel))

                If filteredList IsNot Nothing Then
                    filteredList = filteredList.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower))
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' ToList takes a snapshot, so later changes to vmLK do not show up in this
                        ' result.
                        Return filteredList.Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return filteredList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If

                If EnsembleViewModel.IncludeArchive = True Then
                    Return vmLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.UserGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Leaves out any entry whose ID is the all-F GUID. Archived entries are also left out unless
    ''' IncludeArchive is set.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of Core.ViewModels.LKBaseViewModel)
        If EnsembleViewModel.IncludeArchive = True Then
            Return vmLK.Where(Function(x) x.ID <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF"))
        Else
            Return vmLK.Where(Function(x) x.ID <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") And Not x.Archive)
        End If
    End Function


    Private m_vmLK As ObservableCollection(Of LKUserGroupViewModel)
    Public Property vmLK As ObservableCollection(Of LKUserGroupViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKUserGroupViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced list no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first filtered item that is shown and not archived.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' An index past the end of the filtered list sets CurrentLKModel to Nothing.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If

    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID that is not in vmLK is ignored.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Replaces vmLK with a new collection and then selects an item. The server reply is returned
    ''' so the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim proxy As New DataProxy.UserGroupProxy

        Dim ServerReply As Models.ServerLKModelListReplyContext(Of Models.LKUserGroupModel) = Await proxy.UserGroupLookupAsync(Predicate, UseMaster)

        If ServerReply.Success = False Then
            ' On failure, the previous items are cleared rather than kept.
            vmLK = New ObservableCollection(Of LKUserGroupViewModel)
        Else
            vmLK = New ObservableCollection(Of LKUserGroupViewModel)

            For Each MD In ServerReply.ModelList
                ' Each item gets Me as its ParentCollection. Each Add also raises
                ' CollectionChanged on the new collection.
                vmLK.Add(New LKUserGroupViewModel With {.LKUserGroupModel = MD, .ParentCollection = Me})
            Next
        End If

        ' The filtered view is computed on read, so bound views must be told to query it again
        ' after vmLK changes.
        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then

            ' Selection happens only after the list is filled, because SetSelected reads
            ' vmFilteredLK.
            SetSelected(-1)
        End If

        Return ServerReply

    End Function

End Class

Public Class LKUserGroupViewModel
    Inherits Core.ViewModels.LKBaseViewModel
    Implements ILKUserGroupViewModel


    Public Property LKUserGroupModel As Models.LKUserGroupModel Implements ILKUserGroupViewModel.LKUserGroupModel

#Region "Properties - Labels"

#Region "UserGroup"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Returns a fixed GUID instead of reading the model, so the designer and items without
            ' a model do not throw.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If LKUserGroupModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return LKUserGroupModel.ID
        End Get
    End Property


    Public ReadOnly Property UserGroup_Label() As String
        Get
            Dim valueOut As String = ""

            ' UserGetLabelDsc writes a custom label into valueOut when it returns True. Otherwise
            ' the language string is used, with "User Group" as its default.
            If Not UserGetLabelDsc("UserGroup", valueOut) Then valueOut = Language.GetLanguageString("UserGroup", "User Group")

            Return valueOut
        End Get
    End Property

    Public ReadOnly Property UserGroup_Visible As Boolean
        Get
            ' Codes 1 and 2 show the field, while 0 and any other value hide it.
            Select Case UserCodeCheckVisibility("UserGroup")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region

#Region "UserGroupDsc"

    Public ReadOnly Property UserGroupDsc As String Implements ILKUserGroupViewModel.UserGroupDsc
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(UserGroupDsc Value)"

            If LKUserGroupModel Is Nothing Then Return "(UserGroupDsc Value)"

            Return LKUserGroupModel.UserGroupDsc
        End Get
    End Property
    Public ReadOnly Property UserGroupDsc_Label() As String
        Get
            Dim valueOut As String = ""

            If Not UserGetLabelDsc("UserGroupDsc", valueOut) Then valueOut = Language.GetLanguageString("UserGroupDsc", "User Group")

            Return valueOut
        End Get
    End Property

    Public ReadOnly Property UserGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserGroupDsc")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2

                    ' Code 2 also hides the field when there is no description text to show.
                    If UserGroupDsc = "" Then Return False

                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region

#Region "Archive"

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False

            If LKUserGroupModel Is Nothing Then Return False

            Return LKUserGroupModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim valueOut As String = ""

            If Not UserGetLabelDsc("Archive", valueOut) Then valueOut = Language.GetLanguageString("Archive", "Archive")

            Return valueOut
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Display Name"

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim abbrv As String = GetAbbrv()

            ' If there is no stored abbreviation, one is derived from DisplayName. That may in
            ' turn fall back to UserGroupDsc.
            If abbrv = "" Then abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)

            Return abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim name As String = GetDisplayName()

            ' UserGroupDsc is used when GetDisplayName gives an empty name.
            If name = "" Then name = UserGroupDsc

            Return name
        End Get
    End Property

#End Region

    Public Property IsSelected As Boolean

    ''' <summary>
    ''' Fetches a single item by ID with UseMaster set to False and makes it this view model's
    ''' model.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim proxy As New DataProxy.UserGroupProxy

        Dim ServerReply As Models.ServerLKModelReplyContext(Of Models.LKUserGroupModel) = Await proxy.UserGroupLookupItemAsync(ID, False)

        ' On failure, the current model is left unchanged and the server's error reply is passed
        ' on.
        If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext()

        LKUserGroupModel = ServerReply.Model

        ' On success, a new ServerReplyContext is returned instead of the server's reply.
        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function

End Class
