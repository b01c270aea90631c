' Loads issue severity lookup items from IssueSeverityProxy and wraps each model in an
' LKIssueSeverityViewModel whose ParentCollection points back to the collection.
' LoadLookupItemsAsync replaces VMLK, can auto-select an item, and then signals that VMFilteredLK
' has changed. VMFilteredLK is recomputed on every read from VMLK, LKFilter, GetFilteredLKList and
' the XperiosViewModel archive and take settings. Each item view model stores its model in the
' base LKBaseModel and returns placeholder values in design mode or when no model is set. It also
' resolves per-field labels and visibility through the base user-code hooks.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKIssueSeverityViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKIssueSeverityViewModel)
        Get
            ' Text of 36 characters with a dash at index 8 that parses as a GUID is matched against
            ' item IDs once a list is loaded. In that case archived items are not hidden and the
            ' LookupTakeNo limit does not apply.
            Dim FilterID As Guid
            If Me.VMLK IsNot Nothing AndAlso Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(Me.LKFilter, FilterID) Then
                Return Me.VMLK.Where(Function(x) x.ID = FilterID)
            End If
            ' For example, a filter of "hi" with no custom list matches "High" because both sides
            ' are lower-cased, and with LookupTakeNo at 50 only the first 50 matches in VMLK order
            ' are returned.
            Try
                If Me.VMLK Is Nothing Then Return Nothing
                ' A non-null result from GetFilteredLKList replaces the prefix match entirely;
                ' only the archive and take rules are still applied to it.
                Dim FilteredList = CType(Me.GetFilteredLKList(), IEnumerable(Of LKIssueSeverityViewModel))
                If FilteredList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive = True Then
                        Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
                    End If
                    Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                Else
                    If XperiosViewModel.IncludeArchive = True Then
                        Return Me.VMLK.Where(Function(x) x.IssueSeverityDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) x.IssueSeverityDsc.ToLower.StartsWith(Me.LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception during filtering yields Nothing instead of a partial list, so
                ' readers of this property must handle Nothing.
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKIssueSeverityViewModel)
    Public Property VMLK() As ObservableCollection(Of LKIssueSeverityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKIssueSeverityViewModel))
            ' The handler is detached from the outgoing collection before the swap so that it
            ' stops calling ListChanged once it is replaced.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' An ID that is not present in VMLK is ignored.
        Dim ModifiedItem = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        ' Only the first item with a matching ID is refreshed, through its LookupChanged with an
        ' empty name.
        If ModifiedItem IsNot Nothing Then ModifiedItem.LookupChanged("")
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Call the web service to load data
        Dim ws = New IssueSeverityProxy
        Dim ServerReply = Await ws.IssueSeverityLookupAsync(Predicate)
        ' A failed reply still leaves VMLK as an empty collection rather than Nothing, so
        ' filtering and selection run against an empty list; the reply is returned for the caller
        ' to inspect.
        If ServerReply.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKIssueSeverityViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKIssueSeverityViewModel)
            For Each IssueSeverity In ServerReply.ModelList
                ' Each item gets this collection as its ParentCollection, and the server's model
                ' becomes its LKBaseModel through the LKIssueSeverityModel setter.
                Me.VMLK.Add(New LKIssueSeverityViewModel With {.LKIssueSeverityModel = IssueSeverity, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection only runs when at least one item loaded, and it uses index -1, which
        ' SetSelectedAsync treats as the item whose ID is Guid.Empty.
        If Me.AutoSelect Then
            If Me.VMLK.Count > 0 Then
                Await Me.SetSelectedAsync(-1)
            End If
        End If
        ' The VMLK setter only announces VMLK, so the derived filtered view is announced here
        ' after items and selection are in place.
        Me.RaisePropertyChanged("VMFilteredLK")
        Return ServerReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 is a special case: it looks for the empty-GUID item in the filtered view and
        ' passes Nothing when there is none.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ID = Guid.Empty).FirstOrDefault)
        Else
            ' Indexes count within the filtered view, not VMLK, so index 2 is the third item that
            ' passes the current filter; an out-of-range index passes Nothing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function


End Class


''' <summary>
''' Wraps one issue severity model, exposing its values with design-time placeholders plus a label
''' and a visibility flag for each field.
''' </summary>
Public Class LKIssueSeverityViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueSeverityViewModel

    Public Property LKIssueSeverityModel() As LKIssueSeverityModel Implements ILKIssueSeverityViewModel.LKIssueSeverityModel
        Get
            ' The model is kept in the base LKBaseModel, so anything that sets that base property
            ' directly is also seen through this cast.
            Return CType(Me.LKBaseModel, LKIssueSeverityModel)
        End Get
        Set(ByVal value As LKIssueSeverityModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKIssueSeverityModel")
        End Set
    End Property

    Public Overloads Overrides ReadOnly Property ID() As System.Guid
        Get
            ' Design mode and a missing model both report the empty GUID, which is the same ID
            ' that SetSelectedAsync(-1) searches for.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKIssueSeverityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKIssueSeverityModel.ID
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_Label() As String
        Get
            Dim _result As String = ""
            ' When UserGetLabelDsc returns False, the language string keyed "IssueSeverity" is
            ' used, with "Issue Severity" as its default text; otherwise _result is returned.
            If (Me.UserGetLabelDsc("IssueSeverity", _result) = False) Then
                Return XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_Visible() As Boolean
        Get
            ' Show and Notspecified both make the field visible, while Hide and any other enum
            ' value hide it.
            Select Case Me.UserCodeCheckVisibility("IssueSeverity")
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

    Public ReadOnly Property IssueSeverityDsc() As String Implements ILKIssueSeverityViewModel.IssueSeverityDsc
        Get
            ' VMFilteredLK prefix-matches on this value, so in design mode the placeholder text is
            ' what gets matched.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKIssueSeverityModel Is Nothing Then Return "(IssueSeverityDsc Value)"
            Return Me.LKIssueSeverityModel.IssueSeverityDsc
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_Label() As String
        Get
            Dim _result As String = ""
            ' Uses the same default text, "Issue Severity", as the IssueSeverity label, but looks
            ' it up under its own key.
            If (Me.UserGetLabelDsc("IssueSeverityDsc", _result) = False) Then
                Return XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueSeverityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike IssueSeverity_Visible, an unspecified setting hides the field when
                    ' the description is empty, so blank values do not show an empty row.
                    If (Me.IssueSeverityDsc = "") Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc() As String Implements ILKIssueSeverityViewModel.IssueSeverityFullDsc
        Get
            If Bootstrapper.IsDesignMode = True OrElse Me.LKIssueSeverityModel Is Nothing Then Return "(IssueSeverityFullDsc Value)"
            Return Me.LKIssueSeverityModel.IssueSeverityFullDsc
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc_Label() As String
        Get
            Dim _result As String = ""
            If (Me.UserGetLabelDsc("IssueSeverityFullDsc", _result) = False) Then
                Return XperiosLanguage.GetLanguageString("IssueSeverityFullDsc", "Issue Severity Full")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueSeverityFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as IssueSeverityDsc_Visible: when the user code gives no setting,
                    ' visibility depends on whether the full description has text.
                    If (Me.IssueSeverityFullDsc = "") Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance() As Byte Implements ILKIssueSeverityViewModel.IssueSeverityImportance
        Get
            ' In design mode, or when no model is set, the importance is 1.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKIssueSeverityModel Is Nothing Then Return 1
            Return Me.LKIssueSeverityModel.IssueSeverityImportance
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance_Label() As String
        Get
            Dim _result As String = ""
            If (Me.UserGetLabelDsc("IssueSeverityImportance", _result) = False) Then
                Return XperiosLanguage.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueSeverityImportance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unspecified setting always shows the importance, because a Byte value
                    ' cannot be empty.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property Archive() As Boolean
        Get
            ' An item without a model is never archived, so the archive filter in VMFilteredLK
            ' never removes it.
            If Bootstrapper.IsDesignMode = True OrElse Me.LKIssueSeverityModel Is Nothing Then Return False
            Return Me.LKIssueSeverityModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim _result As String = ""
            If (Me.UserGetLabelDsc("Archive", _result) = False) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return _result
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Show and Notspecified both make the field visible, while Hide and any other
                    ' enum value hide it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property DisplayName() As String
        Get
            Dim _DisplayName As String = Me.GetDisplayName
            ' An empty result from GetDisplayName falls back to the short description, which in
            ' design mode is the placeholder text.
            If _DisplayName = "" Then
                Return Me.IssueSeverityDsc
            End If
            Return _DisplayName
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The server is only asked when no model is set yet; an item that already has a model
        ' returns a new ServerReplyContext at once.
        If Me.LKIssueSeverityModel Is Nothing Then
            Dim ws = New IssueSeverityProxy
            ' The lookup uses the ID argument, not this item's ID property, which reports the
            ' empty GUID while no model is set.
            Dim _ServerReply = Await ws.IssueSeverityLookupItemAsync(ID)
            If _ServerReply.Success = False Then
                ' On failure the model is left unset, so a later call will query the server again.
                Return _ServerReply.ToServerReplyContext
            End If
            Me.LKIssueSeverityModel = _ServerReply.Model
        End If
        Return New ServerReplyContext
    End Function


End Class
