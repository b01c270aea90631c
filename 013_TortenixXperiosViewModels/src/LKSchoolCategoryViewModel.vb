' Builds a school-category lookup: the collection fetches models through SchoolCategoryProxy,
' wraps each one in an item view model that points back to the collection, and exposes a filtered,
' size-limited view for binding. The item view model reads its ID, description and archive flag
' from the wrapped model, and returns fixed placeholders in design mode or when no model is set.
' Label and visibility properties check per-user settings before falling back to language strings
' and defaults. LoadLookupItemsAsync must fill VMLK before SetSelectedAsync or VMFilteredLK can
' return items, because both read from that list.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Holds the full lookup list in VMLK and derives the filtered view from the current LKFilter text,
''' the archive setting and the lookup take limit.
''' </summary>
Public Class LKSchoolCategoryViewModelCollection : Inherits LKBaseViewModelCollection
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub New()
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSchoolCategoryViewModel)
        Get
            ' A 36-character filter with a dash at index 8 has the shape of GUID text. It is
            ' matched case-insensitively against item IDs, and this branch applies neither the
            ' archive filter nor the LookupTakeNo limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) String.Equals(x.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                ' Any exception raised while building the filtered sequence is caught and turned
                ' into Nothing, so a binding gets no list instead of an error.
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A list supplied by GetFilteredLKList takes priority over the description
                    ' prefix match below. If that result is not a sequence of this item type,
                    ' DirectCast throws and the Catch returns Nothing.
                    Dim lst = DirectCast(GetFilteredLKList(), IEnumerable(Of LKSchoolCategoryViewModel))
                    If lst IsNot Nothing
                        If XperiosViewModel.IncludeArchive Then
                            ' When archived items are included, only the take limit is applied;
                            ' otherwise archived items are removed first and then the limit is
                            ' applied to what is left.
                            Return lst.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return lst.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' The prefix match ignores case by lowering both sides. A filter of
                            ' "pri" matches "Primary" but not "Upper Primary". An empty filter
                            ' matches every description, so the first LookupTakeNo items are
                            ' returned.
                            Return VMLK.Where(Function(x) x.SchoolCategoryDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.SchoolCategoryDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Private m_vmLK As ObservableCollection(Of LKSchoolCategoryViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old list to the new one, so a
    ''' replaced list no longer raises events into this object.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKSchoolCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSchoolCategoryViewModel))
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Looks up the first item with the given ID and calls LookupChanged("") on it. Nothing
        ' happens when no list is loaded or no item has that ID.
        If VMLK Is Nothing Then Return
        Dim item = VMLK.Where(Function(t) t.ID = ID).FirstOrDefault
        If item IsNot Nothing Then item.LookupChanged("")
    End Sub
    '/////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim mp As SchoolCategoryProxy = New SchoolCategoryProxy()
        ' The predicate is passed unchanged to the server lookup; an empty string is the default.
        Dim mrc As ServerLKModelListReplyContext(Of LKSchoolCategoryModel) = Await mp.SchoolCategoryLookupAsync(Predicate)
        If mrc.Success = False Then
            ' A failed reply still replaces VMLK with an empty list, so bindings show no entries
            ' instead of stale ones. The reply is still returned so the caller can read Success.
            VMLK = New ObservableCollection(Of LKSchoolCategoryViewModel)
        Else
            VMLK = New ObservableCollection(Of LKSchoolCategoryViewModel)
            For Each mLK As LKSchoolCategoryModel In mrc.ModelList
                ' Each item gets a back-reference to this collection through ParentCollection.
                VMLK.Add(New LKSchoolCategoryViewModel With {.LKSchoolCategoryModel = mLK, .ParentCollection = Me})
            Next
        End If
        ' Automatic selection runs only when the list has entries, and it uses index -1, which
        ' SetSelectedAsync handles as a lookup by ID.
        If AutoSelect Then If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' Raised after VMLK has been replaced, because VMFilteredLK is computed from it and
        ' bindings must read it again.
        RaisePropertyChanged("VMFilteredLK")
        Return mrc
    End Function
    '/////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the first filtered item whose ID equals Guid.Empty. If there is
            ' none, Nothing is passed to SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(t) t.ID = Guid.Empty).FirstOrDefault)
        Else
            ' The index counts positions in the filtered and limited sequence, not in VMLK, so the
            ' same index can refer to a different item after the filter changes.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
    '/////////////////////////////////////////////////////////////////////////////////////////////
End Class
'/////////////////////////////////////////////////////////////////////////////////////////////
Public Class LKSchoolCategoryViewModel : Inherits LKBaseViewModel : Implements ILKSchoolCategoryViewModel
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub New()

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Property LKSchoolCategoryModel As LKSchoolCategoryModel Implements ILKSchoolCategoryViewModel.LKSchoolCategoryModel
        Get
            ' The model is stored in the base class as LKBaseModel; this property casts it back to
            ' the school-category model type.
            Return DirectCast(LKBaseModel, LKSchoolCategoryModel)
        End Get
        Set(value As LKSchoolCategoryModel)
            LKBaseModel = value
            RaisePropertyChanged("LKSchoolCategoryModel")
        End Set
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or when no model is set, a fixed GUID is returned and the model is
            ' not read.
            If Bootstrapper.IsDesignMode OrElse LKSchoolCategoryModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKSchoolCategoryModel.ID
            End If
        End Get
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim lGrp As String = ""
            ' A user-defined label is used first. If none exists, the language string for the key
            ' is used, with "School Category" as its fallback.
            If UserGetLabelDsc("SchoolCategory", lGrp) = False Then lGrp = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            Return lGrp
        End Get
    End Property
    '/////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            ' Hide maps to False; Show and Notspecified map to True; any other value maps to
            ' False.
            Select Case UserCodeCheckVisibility("SchoolCategory")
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
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SchoolCategoryDsc As String Implements ILKSchoolCategoryViewModel.SchoolCategoryDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKSchoolCategoryModel Is Nothing Then
                ' Placeholder text is shown in design mode or when no model has been loaded.
                Return "(SchoolCategoryDsc Value)"
            Else
                Return LKSchoolCategoryModel.SchoolCategoryDsc
            End If
        End Get
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SchoolCategoryDsc_Label As String
        Get
            Dim lGrp As String = ""
            If UserGetLabelDsc("SchoolCategoryDsc", lGrp) = False Then lGrp = XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            Return lGrp
        End Get
    End Property
    '/////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This differs from the other visibility properties: when visibility is not
                    ' specified, the field is hidden if the description is empty.
                    If SchoolCategoryDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model, an item counts as not archived, so it still passes the non-archive
            ' filter in the collection.
            If Bootstrapper.IsDesignMode OrElse LKSchoolCategoryModel Is Nothing Then
                Return False
            Else
                Return LKSchoolCategoryModel.Archive
            End If
        End Get
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property Archive_Label As String
        Get
            Dim lGrp As String = ""
            If UserGetLabelDsc("Archive", lGrp) = False Then lGrp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return lGrp
        End Get
    End Property
    '/////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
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
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The caption from GetDisplayName is used when it is not empty; otherwise the
            ' description is shown.
            Dim lCaption As String = GetDisplayName()
            If lCaption = "" Then
                lCaption = SchoolCategoryDsc
            End If
            Return lCaption
        End Get
    End Property
    '//////////////////////////////////////////////////////////////////////////////////////////////
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        'We want to load the model and set required properties
        'If the Model is already loaded we can return out... no need to do anything
        If LKSchoolCategoryModel IsNot Nothing Then Return New ServerReplyContext
        'Send request to server for aditional data on the item.
        Dim mp As SchoolCategoryProxy = New SchoolCategoryProxy

        ' The ID argument is sent to the server; this item's own ID property is not used.
        Dim mrc As ServerLKModelReplyContext(Of LKSchoolCategoryModel) = Await mp.SchoolCategoryLookupItemAsync(ID)
        If mrc.Success = False Then
            ' On failure the model stays Nothing, so a later call will try the server again.
            Return mrc.ToServerReplyContext
        Else
            LKSchoolCategoryModel = mrc.Model
        End If

        ' A new, empty reply context is returned both when the model was already loaded and after
        ' a successful load.
        Return New ServerReplyContext
    End Function
    '//////////////////////////////////////////////////////////////////////////////////////////////
End Class
