' Holds the activity category lookup list and the filtered view a screen binds to.
' LoadLookupItemsAsync fetches models through ActivityCategoryProxy, wraps each in an
' LKActivityCategoryViewModel linked back to this collection, and replaces vmLK. It then announces
' vmFilteredLK and picks a default selection with SetSelected. vmFilteredLK trims either the list
' from GetFilteredLKList or a prefix match on LKFilter, hiding archived rows unless
' EnsembleViewModel.IncludeArchive is set and capping at LookupTakeNo. The item view model exposes
' model fields with design-mode placeholders, plus per-field labels and visibility resolved
' through user settings.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKActivityCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for vmLK; the setter moves the CollectionChanged subscription whenever it is
    ''' replaced.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKActivityCategoryViewModel)

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKActivityCategoryViewModel)
        Get
            ' Before any load there is nothing to filter, so bindings receive Nothing.
            If vmLK Is Nothing Then Return Nothing

            Try
                ' A non-null result from the base class takes precedence over the LKFilter prefix
                ' match; only the archive rule and the take limit are applied to it.
                Dim lv As IEnumerable(Of LKActivityCategoryViewModel) = GetFilteredLKList()
                If lv IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return lv.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return lv.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

                If EnsembleViewModel.IncludeArchive Then
                    ' Both sides are lowered, so the match ignores case; a null description counts
                    ' as empty. Example: filter "tr" keeps "Travel" but not "Extra". The query is
                    ' deferred, so it is re-evaluated each time it is enumerated.
                    Return vmLK.Where(Function(x) If(x.ActivityCategoryDsc, "").ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) If(x.ActivityCategoryDsc, "").ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
            Finally

            End Try

            ' Reached only when building the query raised an exception.
            Return Nothing
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKActivityCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKActivityCategoryViewModel))
            ' Detach from the old collection before the swap so the replaced list no longer calls
            ' ListChanged on this instance.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Index -1 selects the default, which is the first filtered item that is shown and not
    ''' archived. Any other index takes that position in the filtered view, and ElementAtOrDefault
    ''' gives Nothing when it is out of range.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
            Return
        End If

        CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full vmLK rather than the filtered view, so items hidden by the filter are
        ' still refreshed; an unknown ID does nothing.
        Dim LK As LKActivityCategoryViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New ActivityCategoryProxy()
        Dim Result = Await proxy.ActivityCategoryLookupAsync(Predicate, UseMaster)

        'Create a new list or clear the existing list.
        If Not Result.Success Then
            ' On failure the list is still replaced with an empty one so earlier items do not
            ' linger; the caller learns of the failure from the returned Result.
            vmLK = New ObservableCollection(Of LKActivityCategoryViewModel)()
        Else
            vmLK = New ObservableCollection(Of LKActivityCategoryViewModel)()

            For Each x As LKActivityCategoryModel In Result.ModelList
                Dim vm As New LKActivityCategoryViewModel()
                vm.LKActivityCategoryModel = x
                ' Each item keeps a reference back to the collection that owns it.
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next x
        End If

        ' vmFilteredLK has no setter, so its change is raised here after vmLK has been replaced.
        RaisePropertyChanged("vmFilteredLK")
        ' With an empty list no selection is made and CurrentLKModel keeps its previous value.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Result
    End Function

End Class

Public Class LKActivityCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityCategoryViewModel

    Public Property LKActivityCategoryModel() As LKActivityCategoryModel Implements ILKActivityCategoryViewModel.LKActivityCategoryModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' In the designer, or before a model is assigned, a constant ID is returned instead of
            ' reading the model.
            If Bootstrapper.isDesignMode OrElse LKActivityCategoryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKActivityCategoryModel.ID
        End Get
    End Property

    Public ReadOnly Property ActivityCategory_Label() As String
        Get
            Dim str As String = ""
            ' A user-defined label wins; otherwise a localized string is used, with the English
            ' text as fallback.
            If UserGetLabelDsc("ActivityCategory", str) Then Return str
            Return Language.GetLanguageString("ActivityCategory", "Activity Category")
        End Get
    End Property

    Public ReadOnly Property ActivityCategory_Visible() As Boolean
        Get
            ' Any value outside the three listed cases hides the field. CheckRequired_Value shows
            ' it unconditionally here, unlike ActivityCategoryDsc_Visible.
            Select Case UserCodeCheckVisibility("ActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired_Value : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityCategoryDsc() As String Implements ILKActivityCategoryViewModel.ActivityCategoryDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityCategoryModel Is Nothing Then Return "(ActivityCategoryDsc Value)"
            Return LKActivityCategoryModel.ActivityCategoryDsc
        End Get
    End Property

    Public ReadOnly Property ActivityCategoryDsc_Label() As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ActivityCategoryDsc", str) Then Return str
            Return Language.GetLanguageString("ActivityCategoryDsc", "Activity Category")
        End Get
    End Property

    Public ReadOnly Property ActivityCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired_Value
                    ' A null description also compares equal to "" in Visual Basic, so a missing
                    ' value hides the field too.
                    If ActivityCategoryDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityCategoryModel Is Nothing Then Return False
            Return LKActivityCategoryModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("Archive", str) Then Return str
            Return Language.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckRequired_Value : Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim Str As String = GetAbbrv()

            ' If GetAbbrv gives nothing, the abbreviation is derived from DisplayName, which
            ' itself falls back to ActivityCategoryDsc.
            If Str = "" Then
                Str = CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return Str
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()

            ' An empty custom display name falls back to the description.
            If Str = "" Then
                Str = ActivityCategoryDsc
            End If

            Return Str
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New ActivityCategoryProxy()
        Dim Result = Await proxy.ActivityCategoryLookupItemAsync(ID, False)

        ' On failure the current model is left unchanged and the proxy's failure is converted and
        ' returned.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKActivityCategoryModel = Result.Model

        Return New ServerReplyContext()
    End Function

End Class
