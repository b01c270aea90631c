' Loads report-level lookup entries from the server through ReportLevelProxy, wraps each model in
' a view model and exposes a filtered, size-limited view of them for binding. LoadLookupItemsAsync
' replaces the whole VMLK collection on each load, optionally auto-selects the current entry, and
' then raises a change for VMFilteredLK so bound lists re-read it. VMFilteredLK combines the text
' in LKFilter, the shared XperiosViewModel archive switch and the shared take limit. Each item
' view model reads its values from the model held in the base class and works out per-field labels
' and visibility from user settings, falling back to language strings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


''' <summary>
''' Holds the report-level item view models for one lookup and works out which of them are offered,
''' given the current filter text and archive setting.
''' </summary>
Public Class LKReportLevelViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing store for VMLK. Each load replaces it with a new collection rather than clearing it.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKReportLevelViewModel)

#Region "Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportLevelViewModel)
        Get
            ' A 36-character filter with a dash at index 8 is taken as a GUID string, so only the
            ' item whose ID text equals it is returned. Archive state and the take limit are not
            ' applied on this path.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing
                ' A non-null list from the base class's GetFilteredLKList takes priority over the
                ' prefix match below. The archive rule and the take limit are still applied to it.
                Dim lstFiltered As IEnumerable(Of LKReportLevelViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKReportLevelViewModel))
                If lstFiltered IsNot Nothing Then
                    ' LookupTakeNo caps how many items are returned. With a limit of 20 and 50
                    ' matches, only the first 20 in collection order are offered.
                    If XperiosViewModel.IncludeArchive Then Return lstFiltered.Take(XperiosViewModel.LookupTakeNo)
                    Return lstFiltered.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
                If XperiosViewModel.IncludeArchive Then
                    ' Matching is a case-insensitive prefix test on LevelDsc. For example, the
                    ' filter "hi" matches "High" but not "Very High".
                    Return VMLK.Where(Function(x) x.LevelDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                End If
                Return VMLK.Where(Function(x) Not x.Archive AndAlso x.LevelDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKReportLevelViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKReportLevelViewModel))
            ' The handler is moved from the old collection to the new one, so ListChanged stays
            ' attached only to the collection that is current.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Finds the loaded item with the given ID and asks it to refresh its lookup bindings. An ID
    ''' that is not in VMLK is ignored.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vmItem As LKReportLevelViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If vmItem IsNot Nothing Then vmItem.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Fetches lookup models matching Predicate and rebuilds VMLK from them. The server reply is
    ''' returned unchanged, so the caller can inspect Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim result As ServerLKModelListReplyContext(Of LKReportLevelModel) = Await (New ReportLevelProxy()).ReportLevelLookupAsync(Predicate)
        If result.Success = False Then
            ' A failed call still installs an empty collection, so bindings show no items rather
            ' than the results of an earlier load.
            VMLK = New ObservableCollection(Of LKReportLevelViewModel)
        Else
            VMLK = New ObservableCollection(Of LKReportLevelViewModel)
            For Each mdl In result.ModelList
                ' ParentCollection gives each item a reference back to this collection.
                VMLK.Add(New LKReportLevelViewModel With {
                           .LKReportLevelModel = mdl,
                           .ParentCollection = Me
                           })
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 asks SetSelectedAsync for the item flagged IsCurrent rather than a
            ' position.
            Await SetSelectedAsync(-1)
        End If
        ' Raised after VMLK is replaced and selection is done, because VMFilteredLK is computed
        ' from VMLK and has no stored value that would signal the change.
        RaisePropertyChanged("VMFilteredLK")
        Return result
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' -1 selects the first item in the filtered view that is marked IsCurrent. If none is
            ' marked, FirstOrDefault passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault)
            Exit Function
        End If

        ' The index counts within the filtered, take-limited sequence, not within VMLK, so it
        ' matches what a bound list shows.
        Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End Function

#End Region

End Class

''' <summary>
''' View model for a single report-level lookup entry. It exposes the model's values along with a
''' label and a visibility flag for each field.
''' </summary>
Public Class LKReportLevelViewModel
    Inherits LKBaseViewModel
    Implements ILKReportLevelViewModel

#Region "Properties"
    Private m_IsSelected As Boolean
    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so base-class members work with the
    ''' same instance.
    ''' </summary>
    Public Property LKReportLevelModel() As LKReportLevelModel Implements ILKReportLevelViewModel.LKReportLevelModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKReportLevelModel)
            LKBaseModel = value
            RaisePropertyChanged("LKReportLevelModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, a fixed ID is returned instead of
            ' reading the model.
            If Bootstrapper.IsDesignMode OrElse LKReportLevelModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKReportLevelModel.ID
        End Get
    End Property

    ReadOnly Property ReportLevel_Label() As String
        Get
            Dim strLabelDsc = ""
            ' A label set by the user, returned through the ByRef argument, wins over the default.
            ' Otherwise the language string for the key is used, with "Report Level" as its
            ' default text.
            If Not UserGetLabelDsc("ReportLevel", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
            Return strLabelDsc
        End Get
    End Property

    ReadOnly Property ReportLevel_Visible() As Boolean
        Get
            ' Hide gives False, and both Show and Notspecified give True. Any other value falls
            ' through to False.
            Select Case UserCodeCheckVisibility("ReportLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property LevelDsc() As String Implements ILKReportLevelViewModel.LevelDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportLevelModel Is Nothing Then Return "(LevelDsc Value)"
            Return LKReportLevelModel.LevelDsc
        End Get
    End Property

    ReadOnly Property LevelDsc_Label() As String
        Get
            Dim strLabelDsc = ""
            If Not UserGetLabelDsc("LevelDsc", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("LevelDsc", "Level")
            Return strLabelDsc
        End Get
    End Property

    ReadOnly Property LevelDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is shown only when it has text.
                    If LevelDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property Position() As Integer Implements ILKReportLevelViewModel.Position
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportLevelModel Is Nothing Then Return 1
            Return LKReportLevelModel.Position
        End Get
    End Property

    ReadOnly Property Position_Label() As String
        Get
            Dim strLabelDsc = ""
            If Not UserGetLabelDsc("Position", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            Return strLabelDsc
        End Get
    End Property

    ReadOnly Property Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, a position of 0 hides the field.
                    If Position() = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property NumericValue() As Integer Implements ILKReportLevelViewModel.NumericValue
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportLevelModel Is Nothing Then Return 1
            Return LKReportLevelModel.NumericValue
        End Get
    End Property

    ReadOnly Property NumericValue_Label() As String
        Get
            Dim strLabelDsc = ""
            If Not UserGetLabelDsc("NumericValue", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("NumericValue", "Numeric Value")
            Return strLabelDsc
        End Get
    End Property

    ReadOnly Property NumericValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NumericValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, a value of 0 hides the field.
                    If NumericValue = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ColourHex() As String Implements ILKReportLevelViewModel.ColourHex
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportLevelModel Is Nothing Then Return "(ColourHex Value)"
            Return LKReportLevelModel.ColourHex
        End Get
    End Property

    ReadOnly Property ColourHex_Label() As String
        Get
            Dim strLabelDsc = ""
            If Not UserGetLabelDsc("ColourHex", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Return strLabelDsc
        End Get
    End Property

    ReadOnly Property ColourHex_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, an empty colour string hides the field.
                    If ColourHex = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VMFilteredLK reads this to drop archived items unless XperiosViewModel.IncludeArchive is
    ''' set.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKReportLevelModel Is Nothing Then Return False
            Return LKReportLevelModel.Archive
        End Get
    End Property

    ReadOnly Property Archive_Label() As String
        Get
            Dim strLabelDsc = ""
            If Not UserGetLabelDsc("Archive", strLabelDsc) Then strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return strLabelDsc
        End Get
    End Property

    ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes priority. When it returns an empty string, LevelDsc is used
            ' instead.
            Dim strX = GetDisplayName()
            If strX = "" Then strX = LevelDsc
            Return strX
        End Get
    End Property

    Public Property IsSelected As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal value As Boolean)
            ' Notification and the callback happen only when ChangePropertyValue reports a change,
            ' so setting the same value again raises nothing.
            If ChangePropertyValue(m_IsSelected, value) Then
                RaisePropertyChanged("IsSelected")
                ' The callback receives the item and its new selection state.
                If IsSelectedChangedAction IsNot Nothing Then IsSelectedChangedAction.Invoke(Me, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Optional hook that the owning code sets to react to selection changes. It is invoked only if
    ''' it is assigned.
    ''' </summary>
    Public Property IsSelectedChangedAction As Action(Of LKReportLevelViewModel, Boolean)
#End Region

    ''' <summary>
    ''' Loads the model for ID only when none is assigned yet. If a model is already present, ID is
    ''' ignored and a new, default ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKReportLevelModel Is Nothing Then
            Dim result As ServerLKModelReplyContext(Of LKReportLevelModel) = Await (New ReportLevelProxy()).ReportLevelLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call tries to fetch it again.
            If Not result.Success Then Return result.ToServerReplyContext
            LKReportLevelModel = result.Model
        End If
        Return New ServerReplyContext
    End Function

End Class
