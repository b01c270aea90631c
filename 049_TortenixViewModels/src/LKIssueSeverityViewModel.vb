' Issue-severity lookups are shown in two layers: a collection view model that loads the list and
' selects an item, and an item view model that wraps one LKIssueSeverityModel.
' LoadLookupItemsAsync fetches models through IssueSeverityProxy, wraps each one with a
' back-reference to the collection, announces the filtered view and then picks a default
' selection. vmFilteredLK is rebuilt on every read, either from the base class's filtered list or
' from a prefix match on IssueSeverityDsc, hiding archived items unless IncludeArchive is set and
' capping the count at LookupTakeNo. Each item exposes its model's fields, with placeholder values
' in design mode or when no model is set, plus a label and visibility flag per field resolved from
' user settings.
Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class LKIssueSeverityViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for vmLK; the setter keeps the ListChanged subscription attached to whichever
    ''' collection is held here.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKIssueSeverityViewModel)

    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKIssueSeverityViewModel)
        Get
            ' Before the first load there is no list, so the filtered view is Nothing rather than
            ' empty.
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A result from the base filter takes precedence over the local prefix match; the
                ' DirectCast needs the base to return a sequence of this item type.
                Dim LKList As IEnumerable(Of LKIssueSeverityViewModel) = DirectCast(GetFilteredLKList(), IEnumerable(Of LKIssueSeverityViewModel))
                If LKList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        ' Take keeps list order and caps the count, e.g. with LookupTakeNo at 50
                        ' and 80 matches only the first 50 are shown.
                        Return LKList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return LKList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowercased, so the prefix match ignores case, e.g. a
                        ' filter of "cr" matches "Critical".
                        Return vmLK.Where(Function(x) x.IssueSeverityDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.IssueSeverityDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception while filtering, such as ToLower on a Nothing description or
                ' filter, yields Nothing instead of reaching the binding.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK() As ObservableCollection(Of LKIssueSeverityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKIssueSeverityViewModel))
            ' The handler is detached from the old collection before replacement, so a discarded
            ' list no longer raises ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            ' Only vmLK is announced here; the filtered view is announced separately by
            ' LoadLookupItemsAsync after the list is filled.
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Index -1 asks for a default: the first filtered item that is shown and not archived, or
    ''' Nothing if there is none. Any other value is a position in the filtered sequence, which is
    ''' recomputed on each access.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ''' <summary>
    ''' The search runs over the full vmLK list, not the filtered view, so items hidden by the
    ''' filter can still be refreshed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault().LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim proxy As IssueSeverityProxy
        proxy = New IssueSeverityProxy()
        ' Predicate and UseMaster are passed unchanged to the proxy.
        Dim ReplyContext As ServerLKModelListReplyContext(Of LKIssueSeverityModel) = Await proxy.IssueSeverityLookupAsync(Predicate, UseMaster)
        If ReplyContext.Success = False Then
            ' On failure the list is still replaced with an empty collection, so items from an
            ' earlier load are cleared; the failed reply is returned for the caller to inspect.
            vmLK = New ObservableCollection(Of LKIssueSeverityViewModel)
        Else
            ' A new collection is built on every load, so the vmLK setter rewires ListChanged and
            ' announces the change.
            vmLK = New ObservableCollection(Of LKIssueSeverityViewModel)
            For Each model In ReplyContext.ModelList
                Dim vmLKIssueSeverity As LKIssueSeverityViewModel
                vmLKIssueSeverity = New LKIssueSeverityViewModel()
                vmLKIssueSeverity.LKIssueSeverityModel = model
                ' The back-reference ties each item to this collection.
                vmLKIssueSeverity.ParentCollection = Me
                vmLK.Add(vmLKIssueSeverity)
            Next
        End If
        ' vmFilteredLK has no backing field, so bindings only re-read it when this notification is
        ' raised.
        RaisePropertyChanged("vmFilteredLK")
        ' An empty load skips selection and leaves CurrentLKModel as it was.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return ReplyContext
    End Function

End Class

''' <summary>
''' Wraps a single LKIssueSeverityModel for display. Every value property first checks design mode
''' and a missing model before reading the model.
''' </summary>
Public Class LKIssueSeverityViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueSeverityViewModel

    Public Property LKIssueSeverityModel As LKIssueSeverityModel Implements ILKIssueSeverityViewModel.LKIssueSeverityModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode and a missing model both return the same fixed Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKIssueSeverityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueSeverityModel.ID
        End Get
    End Property

#Region "Attributes"

    Public ReadOnly Property IssueSeverity_Label As String
        Get
            Dim myLabel As String = ""
            ' UserGetLabelDsc fills myLabel when it returns True; otherwise the language string
            ' for the field name is used, with the given English text as its default.
            If UserGetLabelDsc("IssueSeverity", myLabel) = False Then myLabel = Language.GetLanguageString("IssueSeverity", "Issue Severity")
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property IssueSeverity_Visible As Boolean
        Get
            ' Hidden maps to False and Visible to True; VisibleWhenValue also maps to True because
            ' this field is not checked for a value. Any other result hides the field.
            Select Case UserCodeCheckVisibility("IssueSeverity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc() As String Implements ILKIssueSeverityViewModel.IssueSeverityDsc
        Get
            If Bootstrapper.isDesignMode Then Return "(IssueSeverityDsc Value)"
            If LKIssueSeverityModel Is Nothing Then Return "(IssueSeverityDsc Value)"
            Return LKIssueSeverityModel.IssueSeverityDsc
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("IssueSeverityDsc", myLabel) = False Then myLabel = Language.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property IssueSeverityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValue
                    ' Under VisibleWhenValue an empty description hides the field, while the
                    ' placeholder text used without a model keeps it visible.
                    If IssueSeverityDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc() As String Implements ILKIssueSeverityViewModel.IssueSeverityFullDsc
        Get
            If Bootstrapper.isDesignMode Then Return "(IssueSeverityFullDsc Value)"
            If LKIssueSeverityModel Is Nothing Then Return "(IssueSeverityFullDsc Value)"
            Return LKIssueSeverityModel.IssueSeverityFullDsc
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("IssueSeverityFullDsc", myLabel) = False Then myLabel = Language.GetLanguageString("IssueSeverityFullDsc", "Issue Severity Full")
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property IssueSeverityFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValue
                    ' The same value rule as the short description, applied to the full
                    ' description.
                    If IssueSeverityFullDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance() As Byte Implements ILKIssueSeverityViewModel.IssueSeverityImportance
        Get
            ' The placeholder importance is 1 when there is no model.
            If Bootstrapper.isDesignMode Then Return CType(1, Byte)
            If LKIssueSeverityModel Is Nothing Then Return CType(1, Byte)
            Return LKIssueSeverityModel.IssueSeverityImportance
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("IssueSeverityImportance", myLabel) = False Then myLabel = Language.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property IssueSeverityImportance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueSeverityImportance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Items without a model count as not archived, so they pass the non-archive filters in
            ' the collection.
            If Bootstrapper.isDesignMode Then Return False
            If LKIssueSeverityModel Is Nothing Then Return False
            Return LKIssueSeverityModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim myLabel As String = ""
            If UserGetLabelDsc("Archive", myLabel) = False Then myLabel = Language.GetLanguageString("Archive", "Archive")
            Return myLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The base abbreviation wins; if it is empty, one is derived from DisplayName, which itself
    ''' falls back to IssueSeverityDsc, so an item with no custom text is abbreviated from its
    ''' description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim Abbrv As String
            Abbrv = GetAbbrv()
            If Abbrv = "" Then Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Disp As String
            Disp = GetDisplayName()
            If Disp = "" Then Disp = IssueSeverityDsc
            Return Disp
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Fetches one item by ID with UseMaster fixed to False. On failure the current model is left
    ''' unchanged and the converted reply is returned. On success the model is replaced and a fresh
    ''' ServerReplyContext is returned, without raising any property change.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
        Dim proxy As IssueSeverityProxy
        proxy = New IssueSeverityProxy()
        Dim ReplyContext As ServerLKModelReplyContext(Of LKIssueSeverityModel) = Await proxy.IssueSeverityLookupItemAsync(ID, False)
        If ReplyContext.Success = False Then Return ReplyContext.ToServerReplyContext()
        LKIssueSeverityModel = ReplyContext.Model
        Return New ServerReplyContext()
    End Function


End Class
