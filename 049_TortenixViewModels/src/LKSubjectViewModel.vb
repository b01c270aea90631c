' Loads subject lookup entries through SubjectProxy, wraps each LKSubjectModel in an
' LKSubjectViewModel that points back to its collection, and offers a filtered, capped list of
' them for selection. Filtering uses GetFilteredLKList when it yields a sequence, otherwise a
' case-insensitive prefix match of SubjectDsc against LKFilter. Archived entries are dropped
' unless EnsembleViewModel.IncludeArchive is set, and at most LookupTakeNo entries come back.
' After each load the collection raises a change for vmFilteredLK and selects the first shown,
' non-archived entry. Each item reads its values from its model, with placeholders in design mode
' or when no model is set, and pairs each field with user-driven label and visibility properties.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKSubjectViewModelCollection
    Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' Returns Nothing when vmLK is unset or when building the query throws. The archive filter
    ''' runs before Take, so with LookupTakeNo = 10 and IncludeArchive off the result holds up to 10
    ''' non-archived entries, not 10 entries minus the archived ones.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKSubjectViewModel)
        Get
            If vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim res As IEnumerable(Of LKSubjectViewModel) = GetFilteredLKList()
                If Not res Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return res.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return res.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowercased, so a filter of "ab" matches "Abbey" and
                        ' "about" but not "Cab", because only the start of SubjectDsc is compared.
                        Return vmLK.Where(Function(x) x.SubjectDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.SubjectDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKSubjectViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer calls ListChanged and at most one collection stays
    ''' subscribed.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKSubjectViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSubjectViewModel))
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
    ''' An Index of -1 picks the first entry whose ShowItem is true and Archive is false, or Nothing
    ''' when there is none. Any other value is a position in the filtered, capped list, not in vmLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    Public Overloads Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The ID is expected to be in vmLK; the matching item is told its lookup data changed
        ' through LookupChanged with an empty argument.
        Dim item = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        item.LookupChanged("")
    End Sub
    ''' <summary>
    ''' Always replaces vmLK with a new collection, which is empty when the server call fails, so
    ''' the old list never survives a reload. The reply is returned as received so callers can check
    ''' Success themselves.
    ''' </summary>
    Public Overloads Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim prox As New SubjectProxy
        Dim res = Await prox.SubjectLookupAsync(Predicate, UseMaster)
        If Not res.Success Then
            vmLK = New ObservableCollection(Of LKSubjectViewModel)
        Else
            vmLK = New ObservableCollection(Of LKSubjectViewModel)
            For Each item As Models.LKSubjectModel In res.ModelList
                Dim vItem As New LKSubjectViewModel With {
                    .LKSubjectModel = item,
                    .ParentCollection = Me
                }
                vmLK.Add(vItem)
            Next
        End If
        ' Raised only after vmLK is filled, so bindings re-read the filtered list with the new
        ' entries.
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when something was loaded, and it can still leave CurrentLKModel as
        ' Nothing if every entry is hidden or archived.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return res
    End Function
End Class
''' <summary>
''' Exposes one subject lookup entry as bindable values taken from LKSubjectModel, which stays
''' settable so GetItem or the collection can attach the data.
''' </summary>
Public Class LKSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKSubjectViewModel
    Public Overloads Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode and a missing model both give the all-zero Guid, so an unloaded item
            ' never throws here.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKSubjectModel.ID
        End Get
    End Property
    Public Property LKSubjectModel As Models.LKSubjectModel Implements ILKSubjectViewModel.LKSubjectModel

    Public ReadOnly Property Subject_Label As String
        Get
            Dim ret As String = ""
            ' A user-defined label wins when UserGetLabelDsc reports success; otherwise the
            ' language table is asked, with "Subject" as the default text.
            If Not UserGetLabelDsc("Subject", ret) Then
                ret = Language.GetLanguageString("Subject", "Subject")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            ' VisibleIfData counts as visible here because no data check applies to this field,
            ' and any unlisted visibility value hides it.
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SubjectDsc As String Implements ILKSubjectViewModel.SubjectDsc
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubjectDsc Value)"
            End If
            If LKSubjectModel Is Nothing Then
                Return "(SubjectDsc Value)"
            End If
            Return LKSubjectModel.SubjectDsc
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("SubjectDsc", ret) Then
                ret = Language.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    ' An empty description hides the field. With no model, SubjectDsc returns its
                    ' placeholder text, so the field stays visible.
                    If SubjectDsc = "" Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing model return the all-zero Guid, which has a value. Otherwise the
    ''' model's image ID is passed through, or Nothing when it has none.
    ''' </summary>
    Public ReadOnly Property SubjectImage As Guid? Implements ILKSubjectViewModel.SubjectImage
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKSubjectModel.SubjectImage.HasValue Then
                Return LKSubjectModel.SubjectImage
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property SubjectImage_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("SubjectImage", ret) Then
                ret = Language.GetLanguageString("SubjectImage", "Subject Image")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property SubjectImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectImage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    ' Because a missing model yields a Guid with a value, VisibleIfData shows the
                    ' image field even before a model is attached.
                    If Not SubjectImage.HasValue Then
                        Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A missing model reads as not archived, so such items pass the collection's archive filter.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            If LKSubjectModel Is Nothing Then
                Return False
            End If
            Return LKSubjectModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("Archive", ret) Then
                ret = Language.GetLanguageString("Archive", "Archive")
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfData
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An explicit abbreviation from GetAbbrv is used when it is non-empty. Otherwise one
            ' is derived from DisplayName, which in turn falls back to SubjectDsc.
            Dim mine = GetAbbrv()
            If mine = "" Then
                mine = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return mine
        End Get
    End Property
    Public Overloads Overrides ReadOnly Property DisplayName As String
        Get
            ' An empty display name falls back to SubjectDsc, so an unloaded item shows the
            ' placeholder text.
            Dim disp = GetDisplayName()
            If disp = "" Then
                disp = SubjectDsc
            End If
            Return disp
        End Get
    End Property
    ''' <summary>
    ''' Fetches one subject by ID without the master flag and replaces LKSubjectModel only when the
    ''' call succeeds. A failed reply is converted and returned, and success returns a new, empty
    ''' ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim prox As New SubjectProxy
        Dim res = Await prox.SubjectLookupItemAsync(ID, False)
        If Not res.Success Then
            Return res.ToServerReplyContext
        End If
        LKSubjectModel = res.Model
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function
End Class
