' Provides a lookup list of issue event attachments and the per-item view model that exposes each
' record's values, labels and visibility to the UI. The collection loads lazily: reading
' vmFilteredLK while no list is held starts a background server query keyed by the current filter
' and returns Nothing until that load finishes and raises a change notification. FilterChanged
' clears the list so the next read queries again, and LoadLookupItemsAsync builds a fresh
' collection, assigns it through vmLK, notifies and selects the first shown non-archived item.
' Each item reads its values from the model set by the collection or by GetItem, with fixed
' placeholders in design mode or when no model is set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class LKIssueEventAttachmentViewModelCollection
  Inherits LKBaseViewModelCollection

  ''' <summary>
  ''' Nothing means no list is held, which makes the next vmFilteredLK read start a load.
  ''' </summary>
  Private m_vmLK As ObservableCollection(Of LKIssueEventAttachmentViewModel)
  ''' <summary>
  ''' Filter whose load is running, so repeated reads with the same filter do not start duplicate
  ''' loads; it is cleared when that load ends.
  ''' </summary>
  Private m_LoadingFilter As String
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKIssueEventAttachmentViewModel)
    Get
      Try
        If vmLK Is Nothing Then
          ' When LoadLargeTableLKRecords returns True, no filter-driven load is started here and
          ' the read simply yields Nothing.
          If Not LoadLargeTableLKRecords() Then
            ' At least three characters are needed: "AB" starts nothing, "ABC" starts one load,
            ' and further reads with "ABC" while it runs are skipped.
            If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
              ' The filter is copied so the lambda compares against the value it actually loaded,
              ' not whatever LKFilter holds later.
              Dim sFilter As String = LKFilter
              m_LoadingFilter = sFilter
              Task.Run(Async Function()
                         Try
                           ' Single quotes are doubled to keep the filter inside the SQL literal,
                           ' so AB'C becomes IssueEventID like 'AB''C%', a prefix match.
                           Await LoadLookupItemsAsync("IssueEventID like '" & sFilter.Replace("'", "''") & "%'", False)
                         Finally
                           ' Done in Finally so a failed load frees the filter for another try;
                           ' the equality check leaves the marker alone if a newer filter has
                           ' taken it.
                           If m_LoadingFilter = sFilter Then m_LoadingFilter = Nothing
                         End Try
                         ' A result for a filter that has since changed is dropped.
                         If sFilter <> LKFilter Then vmLK = Nothing
                         ' The notification makes bound views read again, which either returns the
                         ' new list or starts a load for the newer filter.
                         RaisePropertyChanged("vmFilteredLK")
                       End Function).ConfigureAwait(False)
            End If
          End If
          ' Callers get Nothing while loading rather than an empty list, and must treat it as no
          ' data yet.
          Return Nothing
        End If
        ' A list from GetFilteredLKList takes precedence; the capped list below is used only when
        ' it gives Nothing.
        Dim LookupList As IEnumerable(Of LKIssueEventAttachmentViewModel) = GetFilteredLKList()
        If Not LookupList Is Nothing Then
          Return LookupList
        Else
          ' With LookupTakeNo of 50, at most the first 50 items are returned, and archived ones
          ' are skipped unless IncludeArchive is set.
          If EnsembleViewModel.IncludeArchive Then
            Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return (From LK In vmLK Where Not LK.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch ex As Exception
        ' Any error while building the list gives the same Nothing result as a load in progress.
        Return Nothing
      End Try
    End Get
  End Property

  Public Property vmLK As ObservableCollection(Of LKIssueEventAttachmentViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKIssueEventAttachmentViewModel))
      ' The handler is moved from the old collection to the new one, so events from a replaced
      ' collection no longer reach this object.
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

  Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
  End Sub

  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub SetSelected(ByVal Index As Integer)
    ' Index -1 picks the first item that is shown and not archived; any other index that is out
    ' of range gives Nothing.
    ' A filter change during a load leaves no list to select from.
    Dim Items = vmFilteredLK
    ' Reading vmFilteredLK here can itself start a load when no list is held, and the method then
    ' returns without selecting.
    If Items Is Nothing Then Return
    If Index = -1 Then
      CurrentLKModel = (From LK In Items Where LK.ShowItem And Not LK.Archive).FirstOrDefault
    Else
      CurrentLKModel = Items.ElementAtOrDefault(Index)
    End If

  End Sub

  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
    ' Does nothing when no list is loaded or no item has the given ID; only the first match is
    ' notified.
    If vmLK Is Nothing Then Return
    Dim LK = (From L In vmLK Where L.ID = ID).FirstOrDefault
    If LK IsNot Nothing Then LK.LookupChanged("")
  End Sub

  Public Overrides Sub FilterChanged()
    ' Assigning through the property detaches the handler and raises vmLK; the next vmFilteredLK
    ' read queries for the current filter.
    vmLK = Nothing
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim proxy As New DataProxy.IssueEventAttachmentProxy
    Dim LKReply = Await proxy.IssueEventAttachmentLookupAsync(Predicate, UseMaster)
    ' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
    Dim LoadedList As New ObservableCollection(Of LKIssueEventAttachmentViewModel)
    ' A failed reply still leaves an empty, non-Nothing list, so vmFilteredLK will not query again
    ' until FilterChanged clears it; the reply is returned for the caller to check.
    If Not LKReply.Success Then
      vmLK = LoadedList
    Else
      For Each LKM In LKReply.ModelList
        ' ParentCollection links each new item back to this collection.
        LoadedList.Add(New LKIssueEventAttachmentViewModel With {.LKIssueEventAttachmentModel = LKM, .ParentCollection = Me})
      Next
      vmLK = LoadedList
    End If
    RaisePropertyChanged("vmFilteredLK")
    ' Selection changes only when something loaded; an empty or failed load keeps the current
    ' selection.
    If LoadedList.Count > 0 Then
      SetSelected(-1)
    End If
    Return LKReply
  End Function

  Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
    ' Makes no server call and returns a fresh reply object.
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

End Class

Public Class LKIssueEventAttachmentViewModel
  Inherits LKBaseViewModel
  Implements ILKIssueEventAttachmentViewModel

  ''' <summary>
  ''' Model behind all value properties below; while it is Nothing they return placeholders.
  ''' </summary>
  Public Property LKIssueEventAttachmentModel As Models.LKIssueEventAttachmentModel Implements ILKIssueEventAttachmentViewModel.LKIssueEventAttachmentModel

#Region " Quick Properties "

  Public Overrides ReadOnly Property ID As Guid 'Done
    Get
      ' In design mode or without a model a fixed Guid is returned instead of reading the model.
      If Bootstrapper.isDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKIssueEventAttachmentModel.ID
    End Get
  End Property

  Public ReadOnly Property AttachmentID_Label As String 'Done
    Get
      Dim DscStr As String = ""
      ' A user-defined label from UserGetLabelDsc wins; otherwise the language lookup is used with
      ' its key and English default text.
      If Not UserGetLabelDsc("AttachmentID", DscStr) Then
        DscStr = Language.GetLanguageString("AttachmentID", "Attachment ID")
      End If
      Return DscStr
    End Get
  End Property

  Public ReadOnly Property AttachmentID_Visible As Boolean 'Done
    Get
      ' ReadOnly fields are hidden, Visible and Required fields are shown, and any other result
      ' hides the field.
      Select Case UserCodeCheckVisibility("AttachmentID")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Required
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IssueEventID As Guid Implements ILKIssueEventAttachmentViewModel.IssueEventID 'Done
    Get
      If Bootstrapper.isDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKIssueEventAttachmentModel.IssueEventID
    End Get
  End Property

  Public ReadOnly Property IssueEventID_Label As String 'Done
    Get
      Dim DscStr As String = ""
      If Not UserGetLabelDsc("IssueEventID", DscStr) Then
        DscStr = Language.GetLanguageString("IssueEventID", "Issue Event ID")
      End If
      Return DscStr
    End Get
  End Property

  Public ReadOnly Property IssueEventID_Visible As Boolean 'Done
    Get
      Select Case UserCodeCheckVisibility("IssueEventID")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Required
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AttachmentName As String Implements ILKIssueEventAttachmentViewModel.AttachmentName 'Done
    Get
      If Bootstrapper.isDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then Return "(AttachmentName Value)"
      Return LKIssueEventAttachmentModel.AttachmentName
    End Get
  End Property

  Public ReadOnly Property AttachmentName_Label As String 'Done
    Get
      Dim DscStr As String = ""
      If Not UserGetLabelDsc("AttachmentName", DscStr) Then
        DscStr = Language.GetLanguageString("AttachmentName", "Attachment Name")
      End If
      Return DscStr
    End Get
  End Property

  Public ReadOnly Property AttachmentName_Visible As Boolean 'Done
    Get
      Select Case UserCodeCheckVisibility("AttachmentName")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Required
          ' Required shows the field only when it has a value; Nothing compares equal to "" in VB,
          ' so a missing value also hides it.
          If AttachmentName = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property MediaType As String Implements ILKIssueEventAttachmentViewModel.MediaType 'Done
    Get
      If Bootstrapper.isDesignMode OrElse LKIssueEventAttachmentModel Is Nothing Then Return "(MediaType Value)"
      Return LKIssueEventAttachmentModel.MediaType
    End Get
  End Property

  Public ReadOnly Property MediaType_Label As String 'Done
    Get
      Dim DscStr As String = ""
      If Not UserGetLabelDsc("MediaType", DscStr) Then
        DscStr = Language.GetLanguageString("MediaType", "Media Type")
      End If
      Return DscStr
    End Get
  End Property

  Public ReadOnly Property MediaType_Visible As Boolean 'Done
    Get
      Select Case UserCodeCheckVisibility("MediaType")
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[ReadOnly]
          Return False
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Required
          ' Same rule as AttachmentName: a Required media type is hidden while it has no value.
          If MediaType = "" Then
            Return False
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " Standard Properties "

  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      Dim ADsc = GetAbbrv()
      ' When GetAbbrv gives an empty result, the abbreviation is derived from DisplayName instead.
      If ADsc = "" Then ADsc = Core.CoreFunctions.GetAbbreviation(DisplayName)
      Return ADsc
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim DName = GetDisplayName()
      Return DName
    End Get
  End Property

#End Region

#Region " Communication Properties and Methods "

#End Region

#Region " Constructors "

#End Region

#Region " Methods "

  ''' <summary>
  ''' Fetches one record by ID; on failure the reply is converted and the model is left unchanged,
  ''' on success the model is replaced and a new ServerReplyContext is returned rather than the
  ''' proxy reply.
  ''' </summary>
  Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim proxy As New DataProxy.IssueEventAttachmentProxy
    Dim vmReply = Await proxy.IssueEventAttachmentLookupItemAsync(ID, False)
    If Not vmReply.Success Then
      Return vmReply.ToServerReplyContext()
    Else
      LKIssueEventAttachmentModel = vmReply.Model
    End If
    Return New ServerReplyContext

  End Function

#End Region

End Class
