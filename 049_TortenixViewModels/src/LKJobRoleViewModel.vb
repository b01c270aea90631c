' Lookup view models for job roles. The collection loads job-role models through JobRoleProxy,
' wraps each one in an LKJobRoleViewModel linked back to the collection, and exposes a filtered,
' archive-aware and size-capped view for binding. LoadLookupItemsAsync must run before
' vmFilteredLK or SetSelected can yield items, because both read vmLK. Each item view model reads
' its values from the wrapped LKJobRoleModel. In design mode, or when no model is set, it returns
' placeholders instead. Labels and visibility come from per-user settings, with language-string
' defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKJobRoleViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing store for vmLK. Replace it only through the property, so the CollectionChanged
    ''' handler moves with it.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKJobRoleViewModel)

    ''' <summary>
    ''' Derived on each read, so bindings must be told to re-read it; LoadLookupItemsAsync raises
    ''' that change. Returns Nothing while vmLK is unset or if any step throws.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKJobRoleViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                ' A list from the base class takes precedence and is used without the prefix
                ' filter. Only the archive rule and the count cap are applied to it.
                Dim ReturnList = CType(GetFilteredLKList(), IEnumerable(Of LKJobRoleViewModel))
                If ReturnList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return ReturnList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return ReturnList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    ' Fallback filter: a case-insensitive prefix match on JobRoleDsc. Example:
                    ' with filter "ac", LookupTakeNo 10 and items Accountant, Actor and Baker, the
                    ' result is Accountant and Actor. With IncludeArchive off, an archived Actor
                    ' would also drop out.
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLK.Where(Function(x) x.JobRoleDsc.ToLower.StartsWith(LKFilter.ToLower)).
                                        Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.JobRoleDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).
                                        Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKJobRoleViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKJobRoleViewModel))
            ' Detach from the old collection before swapping, so a replaced list no longer calls
            ' ListChanged. Then attach to the new one and notify.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Index -1 picks a default: the first item in the filtered view that is shown and not
    ''' archived, or Nothing if none qualifies. Any other index selects by position within the
    ''' filtered view, not within vmLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)

        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        ' Only items already in vmLK are refreshed; an unknown ID is ignored.
        Dim FoundCode = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If Not FoundCode Is Nothing Then
            Call FoundCode.LookupChanged("")
        End If

    End Sub

    ''' <summary>
    ''' Replaces vmLK with a fresh collection on every call, so old item view models are dropped
    ''' rather than merged. A failed reply still yields an empty collection, never Nothing. The
    ''' reply is returned either way for the caller to inspect.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim rLKProxy As New JobRoleProxy
        Dim sReply = Await rLKProxy.JobRoleLookupAsync(Predicate, UseMaster)

        If sReply.Success = True Then
            Me.vmLK = New ObservableCollection(Of LKJobRoleViewModel)
            For Each LK In sReply.ModelList
                Dim vmContainer As New LKJobRoleViewModel
                vmContainer.LKJobRoleModel = LK
                ' Set before adding, so the item is already linked when the collection raises
                ' CollectionChanged.
                vmContainer.ParentCollection = Me

                Me.vmLK.Add(vmContainer)
            Next
        Else
            Me.vmLK = New ObservableCollection(Of LKJobRoleViewModel)
        End If

        ' vmFilteredLK is computed, so its change must be raised by hand after vmLK is rebuilt.
        Me.RaisePropertyChanged("vmFilteredLK")

        ' A default is selected only when something loaded. SetSelected(-1) may still set Nothing
        ' if every item is hidden or archived.
        If vmLK.Count > 0 Then
            Call SetSelected(-1)
        End If

        Return sReply

    End Function

End Class

''' <summary>
''' Wraps one LKJobRoleModel. The value properties read through the model, so replacing
''' LKJobRoleModel, as GetItem does, changes what they return.
''' </summary>
Public Class LKJobRoleViewModel
    Inherits LKBaseViewModel
    Implements ILKJobRoleViewModel

    Public Property LKJobRoleModel As Tortenix.Models.LKJobRoleModel Implements ILKJobRoleViewModel.LKJobRoleModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or a missing model yields a fixed placeholder Guid instead of reading
            ' the model.
            If Bootstrapper.isDesignMode = True OrElse _LKJobRoleModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return _LKJobRoleModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property JobRole_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins; otherwise the language string for the key is used, with
            ' "Job Role" as the default text.
            If UserGetLabelDsc("JobRole", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("JobRole", "Job Role")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property JobRole_Visible As Boolean
        Get
            ' IsShow and IsProtected both make the field visible; IsHide and any unlisted value
            ' hide it.
            Select Case UserCodeCheckVisibility("JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsProtected
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc As String Implements ILKJobRoleViewModel.JobRoleDsc
        Get
            If Bootstrapper.isDesignMode = True OrElse _LKJobRoleModel Is Nothing Then
                Return "(JobRoleDsc Value)"
            Else
                Return _LKJobRoleModel.JobRoleDsc
            End If
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("JobRoleDsc", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("JobRoleDsc", "Job Role")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRoleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsProtected
                    ' Unlike the other fields, a protected description is shown only when it has
                    ' text.
                    If Me.JobRoleDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the item counts as not archived, so it passes the archive filters in
            ' vmFilteredLK and SetSelected.
            If Bootstrapper.isDesignMode = True OrElse _LKJobRoleModel Is Nothing Then
                Return False
            Else
                Return _LKJobRoleModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Archive", LabelDsc) = False Then
                LabelDsc = Language.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsProtected
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Fallback chain: an explicit abbreviation first, else one computed from DisplayName,
            ' which itself falls back to JobRoleDsc.
            Dim _AbbrvDsc = GetAbbrv()
            If _AbbrvDsc = "" Then
                _AbbrvDsc = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return _AbbrvDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' An empty display name falls back to the description, so in design mode it becomes
            ' the placeholder description text.
            Dim _DisplayName = GetDisplayName()
            If _DisplayName = "" Then
                _DisplayName = JobRoleDsc
            End If
            Return _DisplayName
        End Get
    End Property

    ''' <summary>
    ''' On failure the proxy reply is converted and returned, and the model is left unchanged. On
    ''' success the model is replaced and a new ServerReplyContext is returned rather than the
    ''' proxy's reply.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim rLKProxy As New JobRoleProxy
        Dim sReply = Await rLKProxy.JobRoleLookupItemAsync(ID, False)

        If sReply.Success = False Then Return sReply.ToServerReplyContext
        Me.LKJobRoleModel = sReply.Model
        Return New ServerReplyContext

    End Function

End Class
