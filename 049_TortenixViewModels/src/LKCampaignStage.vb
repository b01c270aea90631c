' Loads campaign stage lookup entries through a server proxy and wraps each entry in a display
' view model kept in an observable collection. LoadLookupItemsAsync replaces that collection,
' announces the filtered view and selects the first shown, unarchived entry. The filtered view
' uses the base-class filter result when there is one; otherwise it matches the description by
' prefix, ignoring case. It hides archived entries unless archives are included and caps the
' count. Each item reads its values from a model that may be absent, and it resolves labels,
' visibility, formatting and abbreviations through user overrides before falling back to defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

#Region "Collection"

Public Class LKCampaignStageViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Backing field for vmLK; the setter moves the CollectionChanged subscription whenever the
    ''' collection is replaced.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKCampaignStageViewModel)
    Public Property vmLK As ObservableCollection(Of LKCampaignStageViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCampaignStageViewModel))
            ' Detach from the outgoing collection first so that it no longer raises events into
            ' this object after the swap.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' Index -1 picks the first filtered entry whose ShowItem is set and which is not archived, or
    ''' Nothing if there is none. Any other value indexes the filtered sequence directly, so it must
    ''' be a position within vmFilteredLK, not within vmLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If

    End Sub

    ''' <summary>
    ''' Finds the first loaded entry with the given ID and tells it to re-announce its values; when
    ''' no entry matches, nothing happens. vmLK must already be loaded.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim modItem As LKCampaignStageViewModel = Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault()

        If Not modItem Is Nothing Then modItem.LookupChanged()
    End Sub

    ''' <summary>
    ''' Returns Nothing when nothing is loaded or when building the query throws. Because Where and
    ''' Take are deferred, the Try covers only building the query; the lambdas run later, when the
    ''' caller enumerates the result. With LookupTakeNo set to 50 and 120 matches, only the first 50
    ''' in collection order come back.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKCampaignStageViewModel)
        Get
            If Me.vmLK Is Nothing Then Return Nothing
            Try

                ' A non-Nothing base-class result replaces the prefix match below entirely; only
                ' the archive rule and the count cap are applied on top of it.
                Dim FilteredLKList As IEnumerable(Of LKCampaignStageViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKCampaignStageViewModel))
                If Not FilteredLKList Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return FilteredLKList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return FilteredLKList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowered, so a filter of "pro" matches "Proposal". An
                        ' empty filter matches every description, because every string starts with
                        ' the empty string.
                        Return Me.vmLK.Where(Function(x) x.CampaignStageDsc.ToLower().StartsWith(Me.LKFilter.ToLower())).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return Me.vmLK.Where(Function(x) x.CampaignStageDsc.ToLower().StartsWith(Me.LKFilter.ToLower()) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' The reply is returned whether or not the call succeeded, so the caller must check Success.
    ''' On failure the list becomes empty rather than Nothing, which keeps the bindings and
    ''' vmFilteredLK working.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

        Dim proxy As New CampaignStageProxy()

        Dim CampaignStageLK As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await proxy.CampaignStageLookupAsync(Predicate, UseMaster)

        If Not CampaignStageLK.Success Then
            Me.vmLK = New ObservableCollection(Of LKCampaignStageViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKCampaignStageViewModel)
            For Each CampaignStageModel In CampaignStageLK.ModelList
                Dim mLK = New LKCampaignStageViewModel
                mLK.LKCampaignStageModel = CampaignStageModel
                ' Each item keeps a link back to this collection.
                mLK.ParentCollection = Me
                Me.vmLK.Add(mLK)
            Next
        End If

        ' The vmLK setter announces only vmLK, so the dependent filtered view has to be announced
        ' separately after reloading.
        RaisePropertyChanged("vmFilteredLK")
        ' Selection happens only when something was loaded; after an empty load CurrentLKModel
        ' keeps whatever it held before.
        If Me.vmLK.Count > 0 Then Me.SetSelected(-1)

        Return CampaignStageLK
    End Function


End Class

#End Region

#Region "Display"

''' <summary>
''' One campaign stage lookup entry. Its value properties read from LKCampaignStageModel and return
''' fixed placeholders in design mode or while no model is set.
''' </summary>
Public Class LKCampaignStageViewModel
    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKCampaignStageViewModel


    Public Property LKCampaignStageModel As LKCampaignStageModel Implements ILKCampaignStageViewModel.LKCampaignStageModel

    ''' <summary>
    ''' The placeholder Guid is what RefreshModifiedItem compares against for entries without a
    ''' model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCampaignStageModel.ID
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills User_DispDsc by reference when a user label exists; otherwise the
    ''' language lookup supplies the text, with the English string as its default. The other _Label
    ''' properties follow the same pattern.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Label As String
        Get

            Dim User_DispDsc As String = ""

            If Not UserGetLabelDsc("CampaignStage", User_DispDsc) Then
                User_DispDsc = Language.GetLanguageString("CampaignStage", "Campaign Stage")
            End If
            Return User_DispDsc

        End Get
    End Property
    ''' <summary>
    ''' ForceHide hides and ForceShow shows. UseLogic also shows, because this field has no data
    ''' test. Any other result hides.
    ''' </summary>
    Public ReadOnly Property CampaignStage_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CampaignStage")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property
    ''' <summary>
    ''' An empty user display name falls back to the stage description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim User_Dsc As String = GetDisplayName()
            If User_Dsc = "" Then User_Dsc = Me.CampaignStageDsc
            Return User_Dsc

        End Get
    End Property


    Public ReadOnly Property CampaignStageDsc As String Implements ILKCampaignStageViewModel.CampaignStageDsc
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then Return "(CampaignStageDsc Value)"
            Return LKCampaignStageModel.CampaignStageDsc
        End Get
    End Property
    Public ReadOnly Property CampaignStageDsc_Label As String
        Get

            Dim User_DispDsc As String = ""

            If Not UserGetLabelDsc("CampaignStageDsc", User_DispDsc) Then
                User_DispDsc = Language.GetLanguageString("CampaignStageDsc", "Campaign Stage")
            End If
            Return User_DispDsc

        End Get
    End Property
    Public ReadOnly Property CampaignStageDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CampaignStageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    ' Under UseLogic, an empty description hides the field.
                    If Me.CampaignStageDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property Campaign As Guid Implements ILKCampaignStageViewModel.Campaign
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKCampaignStageModel.Campaign
        End Get
    End Property
    Public ReadOnly Property Campaign_Label As String
        Get

            Dim User_DispDsc As String = ""

            If Not UserGetLabelDsc("Campaign", User_DispDsc) Then
                User_DispDsc = Language.GetLanguageString("Campaign", "Campaign")
            End If
            Return User_DispDsc

        End Get
    End Property
    Public ReadOnly Property Campaign_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Campaign")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property


    Public ReadOnly Property CampaignStageDate As Date Implements ILKCampaignStageViewModel.CampaignStageDate
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then Return CDate("01-Jan-2000")
            Return LKCampaignStageModel.CampaignStageDate
        End Get
    End Property
    Public ReadOnly Property CampaignStageDate_Formatted As String
        Get
            Dim User_Formatted As String = ""

            If Not UserGetFormattedValue("CampaignStageDate", User_Formatted) Then
                ' The default format is a two-digit day, the abbreviated month name in the current
                ' UI culture, and a two-digit year, separated by hyphens.
                User_Formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CampaignStageDate)
            End If
            Return User_Formatted
        End Get
    End Property
    Public ReadOnly Property CampaignStageDate_Label As String
        Get

            Dim User_DispDsc As String = ""

            If Not UserGetLabelDsc("CampaignStageDate", User_DispDsc) Then
                User_DispDsc = Language.GetLanguageString("CampaignStageDate", "Campaign Stage Date")
            End If
            Return User_DispDsc

        End Get
    End Property
    Public ReadOnly Property CampaignStageDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("CampaignStageDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    ' Date.MinValue is treated as "no date", so under UseLogic the field is
                    ' hidden.
                    If Me.CampaignStageDate = Date.MinValue Then Return False
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Entries without a model report as not archived, so they pass the archive filters in
    ''' vmFilteredLK and SetSelected.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then Return False
            Return LKCampaignStageModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get

            Dim User_DispDsc As String = ""

            If Not UserGetLabelDsc("Archive", User_DispDsc) Then
                User_DispDsc = Language.GetLanguageString("Archive", "Archive")
            End If
            Return User_DispDsc

        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    Return True
                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' Fetches one entry by ID and, on success, replaces this item's model. On failure it returns
    ''' the converted failure reply and leaves the current model untouched. Because
    ''' LKCampaignStageModel is a plain auto-property, views see the new values only after a refresh
    ''' such as LookupChanged.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim model As New CampaignStageProxy

        Dim ItemReplyContext As ServerLKModelReplyContext(Of LKCampaignStageModel) = Await model.CampaignStageLookupItemAsync(ID, False)
        If Not ItemReplyContext.Success Then Return ItemReplyContext.ToServerReplyContext()

        Me.LKCampaignStageModel = ItemReplyContext.Model

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' A user abbreviation wins. Otherwise the abbreviation is derived from DisplayName, so it also
    ''' follows the description fallback there.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim User_Abbrv As String = Me.GetAbbrv
            If User_Abbrv = "" Then User_Abbrv = Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return User_Abbrv
        End Get
    End Property

End Class

#End Region
