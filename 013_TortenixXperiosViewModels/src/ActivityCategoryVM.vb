' Loads activity category lookup items from a server proxy into an observable list of item view
' models, exposes a filtered and size-capped view of that list for display, and selects an item
' from it. Each item view model wraps a lookup model, exposes its ID, description and archive
' flag, and offers label and visibility helpers. LoadLookupItemsAsync replaces the whole list,
' links each item back to its collection, optionally auto-selects, and then signals that the
' filtered view changed. SetSelectedAsync reads the filtered view, so it reflects whatever list
' was loaded last. An item can also fetch its own model on demand through EnsureItemLoadedAsync.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class LKActivityCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Properties and member variables "

#Region " Viewmodel list "

    Private m_vmLK As Global.System.Collections.ObjectModel.ObservableCollection(Of LKActivityCategoryViewModel)
    Public Property VMLK As Global.System.Collections.ObjectModel.ObservableCollection(Of LKActivityCategoryViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As Global.System.Collections.ObjectModel.ObservableCollection(Of LKActivityCategoryViewModel))
            ' Detaching from the old collection before the swap stops a replaced list from still
            ' calling back into this object when it changes.
            If (Not (Me.m_vmLK) Is Nothing) Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.m_vmLK = value
            If (Not (Me.m_vmLK) Is Nothing) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public ReadOnly Property VMFilteredLK As Global.System.Collections.Generic.IEnumerable(Of LKActivityCategoryViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 is taken as the text form of a
            ' Guid and matched exactly against item IDs. This skips the archive filter and the
            ' take limit.
            If (Not Me.VMLK Is Nothing AndAlso Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-") Then
                Return Me.VMLK.Where(Function(x) x.ID.ToString = Me.LKFilter)
            End If

            Try
                If (Not Me.VMLK Is Nothing) Then
                    ' If the base filtering yields a list, only the archive filter and cap are
                    ' applied to it. Otherwise this falls back to a case-insensitive prefix match
                    ' on the description: filter "tra" keeps "Training" but not "Extra", and null
                    ' descriptions count as empty.
                    Dim lkList As Global.System.Collections.Generic.IEnumerable(Of LKActivityCategoryViewModel) = Me.GetFilteredLKList

                    If Not lkList Is Nothing Then
                        If (XperiosViewModel.IncludeArchive = True) Then
                            Return lkList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' IncludeArchive is False on this branch, so comparing Archive to it
                            ' keeps only items that are not archived.
                            Return lkList.Where(Function(x) x.Archive = XperiosViewModel.IncludeArchive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If (XperiosViewModel.IncludeArchive = True) Then
                            Return Me.VMLK.Where(Function(x) If(x.ActivityCategoryDsc, "").ToLower.StartsWith(Me.LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return Me.VMLK.Where(Function(x) If(x.ActivityCategoryDsc, "").ToLower.StartsWith(Me.LKFilter.ToLower()) AndAlso x.Archive = XperiosViewModel.IncludeArchive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

#End Region
#End Region

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Finds the item with the given ID in the full list, not the filtered view, and tells it
        ' its lookup data changed.
        Dim mdl As LKActivityCategoryViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        mdl.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lkp As New ActivityCategoryProxy
        Dim res As ServerLKModelListReplyContext(Of LKActivityCategoryModel) = Await lkp.ActivityCategoryLookupAsync(Predicate)


        ' On failure the list is reset to empty, not kept, so items from an earlier load
        ' disappear. The failed reply is still returned for the caller to inspect.
        If (Not res.Success) Then
            ' Failed to load lookup items
            Me.VMLK = New Global.System.Collections.ObjectModel.ObservableCollection(Of LKActivityCategoryViewModel)

        Else
            ' Get the list of items into th eviewmodel collection
            Me.VMLK = New Global.System.Collections.ObjectModel.ObservableCollection(Of LKActivityCategoryViewModel)

            For Each lookupItem In res.ModelList
                ' The back-reference lets each item reach the collection it belongs to.
                Me.VMLK.Add(New LKActivityCategoryViewModel With {.LKActivityCategoryModel = lookupItem, .ParentCollection = Me})
            Next
        End If

        ' Auto-selection passes -1, which picks the entry whose ID is Guid.Empty. It runs after
        ' VMLK is replaced so the filtered view is built from the new items.
        If (Me.AutoSelect AndAlso Me.VMLK.Count > 0) Then Await Me.SetSelectedAsync(-1)
        ' VMFilteredLK is computed and has no setter, so its change must be raised explicitly once
        ' the list is rebuilt.
        Me.RaisePropertyChanged("VMFilteredLK")

        Return res

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Has a specific selected index been provided ?
        If (Index = -1) Then
            ' If no entry has an empty ID, FirstOrDefault passes Nothing on as the current item.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ID = Guid.Empty).FirstOrDefault)

        Else
            ' Index counts positions in the filtered, capped sequence, not in VMLK. For example,
            ' with filter "tra", index 0 is the first matching item.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))

        End If
    End Function


End Class

''' <summary>
''' Wraps one activity category lookup model for binding, falling back to placeholder values in
''' design mode or when no model is set.
''' </summary>
Public Class LKActivityCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityCategoryViewModel

#Region " Properties and Member Variables "

#Region " XpModel properties "

    Public Property LKActivityCategoryModel As LKActivityCategoryModel Implements ILKActivityCategoryViewModel.LKActivityCategoryModel
        Get
            ' The model lives in the base class field and is cast back here, so this property and
            ' LKBaseModel always refer to the same object.
            Return CType(MyBase.LKBaseModel, LKActivityCategoryModel)
        End Get
        Set(ByVal value As LKActivityCategoryModel)
            MyBase.LKBaseModel = value
            Me.RaisePropertyChanged("LKActivityCategoryModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Global.System.Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityCategoryModel Is Nothing Then
                ' Design mode or a missing model yields the empty Guid, the same value
                ' SetSelectedAsync(-1) looks for.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKActivityCategoryModel.ID
        End Get
    End Property

    Public ReadOnly Property ActivityCategory_Label As String
        Get
            Dim lstr As String = ""
            ' A user-defined label takes precedence. Otherwise the language lookup is used, with
            ' the English text as its default.
            If Not Me.UserGetLabelDsc("ActivityCategory", lstr) Then
                lstr = XperiosLanguage.GetLanguageString("ActivityCategory", "Activity Category")
            End If
            Return lstr
        End Get
    End Property
    Public ReadOnly Property ActivityCategory_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other value gives False.
            Select Case Me.UserCodeCheckVisibility("ActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ActivityCategoryDsc As String Implements ILKActivityCategoryViewModel.ActivityCategoryDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivityCategoryModel Is Nothing Then
                Return "(ActivityCategoryDsc Value)"
            End If
            Return LKActivityCategoryModel.ActivityCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ActivityCategoryDsc_Label As String
        Get
            Dim lstr As String = ""
            If Not Me.UserGetLabelDsc("ActivityCategoryDsc", lstr) Then
                lstr = XperiosLanguage.GetLanguageString("ActivityCategoryDsc", "Activity Category")
            End If
            Return lstr
        End Get
    End Property
    Public ReadOnly Property ActivityCategoryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the field is hidden when the description is empty;
                    ' a Nothing description also compares equal to "". In design mode the
                    ' placeholder text is non-empty, so it shows.
                    If Me.ActivityCategoryDsc = "" Then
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
            If Bootstrapper.IsDesignMode OrElse LKActivityCategoryModel Is Nothing Then
                Return False
            End If
            Return LKActivityCategoryModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim lstr As String = ""
            If Not Me.UserGetLabelDsc("Archive", lstr) Then
                lstr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lstr
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#End Region

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim str As String = Me.GetDisplayName

            ' Falls back to the description when the base display name is null or empty.
            If (("" = str) OrElse (String.IsNullOrEmpty(str))) Then
                str = Me.ActivityCategoryDsc
            End If

            Return str
        End Get
    End Property

#Region " Member functions "

    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Threading.Tasks.Task(Of ServerReplyContext)

        ' An already loaded model short-circuits with a fresh reply, making no server call and
        ' ignoring the ID argument.
        If (Not Me.LKActivityCategoryModel Is Nothing) Then Return New ServerReplyContext

        Dim lkp As New ActivityCategoryProxy

        Dim res As ServerLKModelReplyContext(Of LKActivityCategoryModel) = Await lkp.ActivityCategoryLookupItemAsync(ID)

        ' On failure the model stays Nothing and the server's reply is converted and returned.
        If (Not res.Success) Then Return res.ToServerReplyContext()
        ' Assigning through the property also raises its change notification.
        Me.LKActivityCategoryModel = res.Model

        Return New ServerReplyContext

    End Function

#End Region

End Class
