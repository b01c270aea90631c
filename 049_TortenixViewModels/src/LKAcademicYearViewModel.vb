' Loads academic-year lookup entries through AcademicYearProxy, wraps each model in an item view
' model and exposes a filtered, count-limited list of them for binding. LoadLookupItemsAsync
' replaces vmLK, whose setter moves the CollectionChanged subscription to the new collection. It
' then raises the change for vmFilteredLK and picks a default item through SetSelected(-1).
' Filtering reads shared settings from EnsembleViewModel (IncludeArchive, LookupTakeNo) and the
' base class's LKFilter or GetFilteredLKList. Each item keeps a ParentCollection reference back to
' the collection that loaded it, and answers with placeholder values until it has a model.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class LKAcademicYearViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Prefers the list from GetFilteredLKList and falls back to a case-insensitive prefix match of
    ''' AcademicYearDsc against LKFilter. Either way, archived items are dropped unless
    ''' IncludeArchive is set, and the result is capped at LookupTakeNo in collection order. For
    ''' example, with LookupTakeNo of 10 and 25 matches, only the first 10 are returned. It returns
    ''' Nothing before vmLK is loaded.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKAcademicYearViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            ' Where and Take are deferred, so their lambdas run when the caller enumerates the
            ' result, after this getter has returned. The Try covers the GetFilteredLKList call
            ' and the building of the query.
            Try
                Dim _vm As IEnumerable(Of LKAcademicYearViewModel) = GetFilteredLKList()
                If _vm IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return _vm.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return _vm.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.AcademicYearDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.AcademicYearDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

#Region "AcademicYear List"

    Private m_vmLK As ObservableCollection(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' The setter raises only "vmLK"; code that replaces the list must raise "vmFilteredLK" itself
    ''' for filtered bindings to update, as LoadLookupItemsAsync does.
    ''' </summary>
    Public Property vmLK() As ObservableCollection(Of LKAcademicYearViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAcademicYearViewModel))
            ' Unhooks the old collection before swapping, so the replaced collection no longer
            ' holds a subscription to this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' An index of -1 chooses the first filtered item that is shown and not archived. Any other
    ''' index picks by position in the filtered, capped sequence, so index 2 is the third item left
    ''' after archive filtering. ElementAtOrDefault yields Nothing past the end. Both branches need
    ''' vmFilteredLK to return a sequence, which holds once vmLK is set.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Searches the full vmLK rather than the filtered view, so items hidden by the filter or the
    ''' cap are still refreshed. It does nothing when the list is not loaded or no item has the ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        If Me.vmLK Is Nothing Then Return
        Dim _vmlk As LKAcademicYearViewModel = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        Dim _Value As String = ""
        If _vmlk IsNot Nothing Then _vmlk.LookupChanged(_Value)
    End Sub


#End Region
    ''' <summary>
    ''' Predicate and UseMaster go to the proxy unchanged. The proxy reply is returned as received,
    ''' so the caller decides how to treat a failure.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _serverReply As ServerLKModelListReplyContext(Of LKAcademicYearModel)
        Dim _repo As New AcademicYearProxy
        _serverReply = Await _repo.AcademicYearLookupAsync(Predicate, UseMaster)

        If Not _serverReply.Success Then
            ' A failed load still installs a new empty collection, so bound lists show no stale
            ' entries from an earlier load.
            vmLK = New ObservableCollection(Of LKAcademicYearViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAcademicYearViewModel)

            For Each itm As LKAcademicYearModel In _serverReply.ModelList
                Dim _vmItm As New LKAcademicYearViewModel
                _vmItm.LKAcademicYearModel = itm
                ' The back-reference lets an item reach the collection that loaded it.
                _vmItm.ParentCollection = Me
                vmLK.Add(_vmItm)
            Next
        End If
        ' Raised after every item is added, since the vmLK setter ran while the new collection was
        ' still empty.
        RaisePropertyChanged("vmFilteredLK")
        ' A default selection is made only when something loaded. With an empty list
        ' CurrentLKModel keeps its previous value.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return _serverReply
    End Function


End Class


''' <summary>
''' Wraps one LKAcademicYearModel for display. Each forwarded value returns a fixed placeholder in
''' design mode or while the model is unset, and otherwise reads the model. Each _Label property
''' tries the user label and falls back to GetTextString with an English default. Each _Visible
''' property maps the user visibility setting, and any unlisted enum value hides the field.
''' </summary>
Public Class LKAcademicYearViewModel
    Inherits LKBaseViewModel

    Implements ILKAcademicYearViewModel

    Public Sub New()

    End Sub

#Region "Forwarded Simple Properties"
    Public Property LKAcademicYearModel As LKAcademicYearModel Implements ILKAcademicYearViewModel.LKAcademicYearModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKAcademicYearModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")  'Possibly return a null object here
            Return LKAcademicYearModel.ID
        End Get

    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("AcademicYear", _label) Then _label = GetTextString("AcademicYear", "Academic Year")
            Return _label
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' For this field VisibleIfDataItem shows it regardless of the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc As String Implements ILKAcademicYearViewModel.AcademicYearDsc
        Get
            If isDesignMode Then Return "(AcademicYearDsc Value)"
            If LKAcademicYearModel Is Nothing Then Return "(AcademicYearDsc Value)"  'Possibly return a null object here
            Return LKAcademicYearModel.AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearDsc_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("AcademicYearDsc", _label) Then _label = GetTextString("AcademicYearDsc", "Academic Year")
            Return _label
        End Get
    End Property
    Public ReadOnly Property AcademicYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    ' VB's = treats a Nothing string like "", so a missing description hides the
                    ' field as well.
                    If AcademicYearDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AcademicYearNo As Integer Implements ILKAcademicYearViewModel.AcademicYearNo
        Get
            If isDesignMode Then Return 1
            If LKAcademicYearModel Is Nothing Then Return 1  'Possibly return a null object here
            Return LKAcademicYearModel.AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", _label) Then _label = GetTextString("AcademicYearNo", "Academic Year No")
            Return _label
        End Get
    End Property
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    ' Without a model the number reads as 1, so the field stays visible until a
                    ' loaded model reports 0.
                    If AcademicYearNo = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DefaultFirstSession As Date Implements ILKAcademicYearViewModel.DefaultFirstSession
        Get
            ' The string is turned into a Date by VB's implicit conversion, which parses it using
            ' the current culture.
            If isDesignMode Then Return "01-Jan-2000"
            If LKAcademicYearModel Is Nothing Then Return "01-Jan-2000"  'Possibly return a null object here
            Return LKAcademicYearModel.DefaultFirstSession
        End Get
    End Property

    Public ReadOnly Property DefaultFirstSession_Formatted As String
        Get
            Dim _value As String = ""
            ' The fallback format gives a two-digit day, the month abbreviation from the UI
            ' culture and a two-digit year.
            If Not UserGetFormattedValue("DefaultFirstSession", _value) Then _value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DefaultFirstSession)
            Return _value
        End Get
    End Property


    Public ReadOnly Property DefaultFirstSession_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("DefaultFirstSession", _label) Then _label = GetTextString("DefaultFirstSession", "Default First Session")
            Return _label
        End Get
    End Property
    Public ReadOnly Property DefaultFirstSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    ' Comparing a Date with Nothing compares it with Date.MinValue, the default of
                    ' an unset Date.
                    If DefaultFirstSession = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DefaultSessions As Byte Implements ILKAcademicYearViewModel.DefaultSessions
        Get
            If isDesignMode Then Return 1
            If LKAcademicYearModel Is Nothing Then Return 1  'Possibly return a null object here
            Return LKAcademicYearModel.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property DefaultSessions_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("DefaultSessions", _label) Then _label = GetTextString("DefaultSessions", "Default Sessions")
            Return _label
        End Get
    End Property
    Public ReadOnly Property DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Unlike DefaultMaxSessions, a zero value does not hide this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DefaultMaxSessions As Integer Implements ILKAcademicYearViewModel.DefaultMaxSessions
        Get
            If isDesignMode Then Return 1
            If LKAcademicYearModel Is Nothing Then Return 1  'Possibly return a null object here
            Return LKAcademicYearModel.DefaultMaxSessions
        End Get
    End Property

    Public ReadOnly Property DefaultMaxSessions_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("DefaultMaxSessions", _label) Then _label = GetTextString("DefaultMaxSessions", "Default Max Sessions")
            Return _label
        End Get
    End Property
    Public ReadOnly Property DefaultMaxSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DefaultMaxSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    If DefaultMaxSessions = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region
#Region "Standard Properties"

    ''' <summary>
    ''' Unloaded items report False, so they pass the non-archive filters in the collection.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If isDesignMode Then Return False
            If LKAcademicYearModel Is Nothing Then Return False  'Possibly return a null object here
            Return LKAcademicYearModel.Archive
        End Get

    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc("Archive", _label) Then _label = GetTextString("Archive", "Archive")
            Return _label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfDataItem
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the abbreviation from GetAbbrv when one is set. Otherwise it derives one from
    ''' DisplayName, which may itself fall back to AcademicYearDsc.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim _TempAbbrvDsc As String = GetAbbrv()
            If _TempAbbrvDsc = "" Then _TempAbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
            Return _TempAbbrvDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _TempDisplayName As String = GetDisplayName()
            If _TempDisplayName = "" Then _TempDisplayName = AcademicYearDsc
            Return _TempDisplayName
        End Get
    End Property

#End Region 'Standard Properties and Methods

#Region "Functions"
    ''' <summary>
    ''' Always reads with UseMaster False. On failure the current model is kept and the converted
    ''' failure reply is returned. On success the model is replaced and a new ServerReplyContext is
    ''' returned instead of the proxy's reply.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim _serverReply As ServerLKModelReplyContext(Of LKAcademicYearModel)

        'Get the DataProxy used to access the data
        Dim repo As New AcademicYearProxy
        _serverReply = Await repo.AcademicYearLookupItemAsync(ID, False)
        If Not _serverReply.Success Then
            Return _serverReply.ToServerReplyContext()
        Else
            Me.LKAcademicYearModel = _serverReply.Model
        End If

        'Return the reply
        Return New ServerReplyContext()

    End Function
#End Region


    ''' <summary>
    ''' Whether the date falls in this academic year, the years being numbered as
    ''' CoreFunctions.AcademicYearNo numbers them from the configuration's start month.
    ''' </summary>
    Public Function IsAcademicYearForDate(Value As Date) As Boolean
        ' When no configuration is loaded, years are numbered as if they start in month 1.
        Dim StartMonth As Integer = If(EnsembleViewModel.CurrentConfiguration Is Nothing, 1, CInt(EnsembleViewModel.CurrentConfiguration.StartAcademicYearMonth))
        ' Compares against this item's AcademicYearNo, which reads as 1 while the model is unset.
        Return Tortenix.Core.CoreFunctions.AcademicYearNo(Value, StartMonth) = Me.AcademicYearNo
    End Function

End Class
