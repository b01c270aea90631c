' Backs a campaign-stage lookup list with two view-model types: a collection that loads stage
' models through CampaignStageProxy and exposes a filtered, capped view for binding, and a
' per-item view model that wraps one stage model. LoadLookupItemsAsync rebuilds VMLK, links each
' item back to the collection through ParentCollection, can reselect the current item by ID, and
' then signals that VMFilteredLK must be read again. Each item reads its values from LKBaseModel
' and falls back to placeholders in design mode or when no model is set. Labels, visibility and
' formatting first consult user overrides and then built-in defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKCampaignStageViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "List access"


    ''' <summary>
    ''' Computed on each read and never stored, so it changes only when VMLK or the filter changes
    ''' and PropertyChanged("VMFilteredLK") is raised. The result is capped at LookupTakeNo items,
    ''' and archived items are dropped unless IncludeArchive is set.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCampaignStageViewModel)
        Get
            ' A filter of 36 characters with a hyphen at index 8 has the shape of a hyphenated
            ' Guid string, so no filtering is applied. This check runs before the Try, so an
            ' LKFilter of Nothing or a VMLK of Nothing is not caught here.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then Return Me.VMLK.Where(Function(x) True) 'special case when we are searching for LKID after SAVE operation

            Try


                If Me.VMLK Is Nothing Then Return Nothing

                ' A non-Nothing result from GetFilteredLKList takes precedence, and only the
                ' archive rule and the cap are applied to it.
                Dim qry As IEnumerable(Of LKCampaignStageViewModel) = GetFilteredLKList()

                If qry IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return qry.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return qry.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    ' Fallback match is a case-insensitive prefix test on the description, so a
                    ' filter of "pro" keeps "Prospect" but not "Approved".
                    If XperiosViewModel.IncludeArchive Then
                        Return Me.VMLK.Where(Function(x) x.CampaignStageDsc.ToLower().StartsWith(Me.LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) x.Archive = False AndAlso x.CampaignStageDsc.ToLower().StartsWith(Me.LKFilter.ToLower())).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    Private m_vmLK As ObservableCollection(Of LKCampaignStageViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer calls ListChanged. Setting Nothing only detaches.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKCampaignStageViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKCampaignStageViewModel))

            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    ''' <summary>
    ''' Target of the subscription made in the VMLK setter; it takes no action.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#End Region


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed, and when no loaded item has that ID
        ' nothing happens.
        Dim objLK As LKCampaignStageViewModel = (From x In Me.VMLK Where x.ID = ID).FirstOrDefault
        If objLK IsNot Nothing Then
            objLK.LookupChanged("")
        End If
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Predicate is passed to the server lookup unchanged. The reply is returned as is, so callers
    ''' can inspect Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim objResponse As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await New CampaignStageProxy().CampaignStageLookupAsync(Predicate)
        If Not objResponse.Success Then
            ' On failure the list is still replaced with an empty collection, so stale items from
            ' a previous load do not stay bound.
            Me.VMLK = New ObservableCollection(Of LKCampaignStageViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKCampaignStageViewModel)
            For Each objLK As LKCampaignStageModel In objResponse.ModelList
                ' ParentCollection links each item back to this collection.
                Me.VMLK.Add(New LKCampaignStageViewModel() With { .LKCampaignStageModel = objLK, .ParentCollection = Me})
            Next
        End If

        ' Index -1 asks SetSelectedAsync to find the current model again in the freshly loaded
        ' list rather than choose by position.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If

        ' Raised last, after the list and the selection are settled, so bindings re-read the
        ' filtered view once.
        Me.RaisePropertyChanged("VMFilteredLK")
        Return objResponse
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As System.Threading.Tasks.Task
        If Index = -1 Then
            ' When CurrentLKModel is Nothing the comparison yields a Nothing Boolean. If turns
            ' that into False, so no item matches and Nothing is passed on.
            Await Me.SetCurrentLKViewModelAsync((From x In Me.VMFilteredLK Where If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped view, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class


Public Class LKCampaignStageViewModel
    Inherits LKBaseViewModel
    Implements ILKCampaignStageViewModel


#Region "Model-bound properties"

    Public Property LKCampaignStageModel() As LKCampaignStageModel Implements ILKCampaignStageViewModel.LKCampaignStageModel
        Get
            ' The typed model shares LKBaseModel storage with the base class, so setting either
            ' one changes what the other returns.
            Return CType(Me.LKBaseModel, LKCampaignStageModel)
        End Get
        Set(ByVal value As LKCampaignStageModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKCampaignStageModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Design mode and a missing model both give the same placeholder, so bindings never
            ' dereference a null model.
            If Bootstrapper.IsDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKCampaignStageModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property CampaignStage_Label() As String
        Get
            Dim label As String = ""
            ' A user-defined label wins. Otherwise the language resource is used, with the English
            ' text as its default.
            If Not Me.UserGetLabelDsc("CampaignStage", label) Then
                label = XperiosLanguage.GetLanguageString("CampaignStage", "Campaign Stage")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CampaignStage_Visible() As Boolean
        Get
            ' Show and Notspecified both display the field. Any other enum value falls through to
            ' False.
            Select Case Me.UserCodeCheckVisibility("CampaignStage")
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

    Public ReadOnly Property CampaignStageDsc() As String Implements ILKCampaignStageViewModel.CampaignStageDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then
                Return "(CampaignStageDsc Value)"
            Else
                Return Me.LKCampaignStageModel.CampaignStageDsc
            End If
        End Get
    End Property

    Public ReadOnly Property CampaignStageDsc_Label() As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("CampaignStageDsc", label) Then
                label = XperiosLanguage.GetLanguageString("CampaignStageDsc", "Campaign Stage")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CampaignStageDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CampaignStageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no rule is set, the description is hidden only if it is empty.
                    If Me.CampaignStageDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Campaign() As Guid Implements ILKCampaignStageViewModel.Campaign
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKCampaignStageModel.Campaign
            End If
        End Get
    End Property

    Public ReadOnly Property Campaign_Label() As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Campaign", label) Then
                label = XperiosLanguage.GetLanguageString("Campaign", "Campaign")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Campaign_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Campaign")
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

    Public ReadOnly Property CampaignStageDate() As Date Implements ILKCampaignStageViewModel.CampaignStageDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then
                ' Fixed placeholder date shown only in design mode or without a model.
                Return CDate("01-Jan-2000")
            Else
                Return Me.LKCampaignStageModel.CampaignStageDate
            End If
        End Get
    End Property

    Public ReadOnly Property CampaignStageDate_Formatted() As String
        Get
            Dim formattedvalue As String = ""
            If Not Me.UserGetFormattedValue("CampaignStageDate", formattedvalue) Then
                ' Without a user format, the date is rendered as day, abbreviated month name and
                ' two-digit year in the current UI culture.
                formattedvalue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CampaignStageDate)
            End If
            Return formattedvalue
        End Get
    End Property

    Public ReadOnly Property CampaignStageDate_Label() As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("CampaignStageDate", label) Then
                label = XperiosLanguage.GetLanguageString("CampaignStageDate", "Campaign Stage Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property CampaignStageDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CampaignStageDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a Date to Nothing tests against the default Date value, so
                    ' an unset stage date hides the field when no rule is set.
                    If Me.CampaignStageDate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive so that the collection's archive filter reads the stage model's
    ''' flag.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKCampaignStageModel Is Nothing Then
                Return False
            Else
                Return Me.LKCampaignStageModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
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
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "List-related properties"

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim itemname As String = Me.GetDisplayName
            ' The base display name takes precedence, and the description is used only when it is
            ' empty.
            If itemname = "" Then Return Me.CampaignStageDsc() Else Return itemname
        End Get
    End Property

#End Region

#Region " Item Lookups "

    ''' <summary>
    ''' The server is queried only when no model is loaded yet. An existing model is kept even if
    ''' its ID differs from the one passed in.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If Me.LKCampaignStageModel Is Nothing Then
            Dim objItemResponse As ServerLKModelReplyContext(Of LKCampaignStageModel) = Await New CampaignStageProxy().CampaignStageLookupItemAsync(ID)
            If Not objItemResponse.Success Then
                ' A failed lookup leaves LKCampaignStageModel as Nothing and returns the converted
                ' reply. A successful or skipped load returns a newly created ServerReplyContext.
                Return objItemResponse.ToServerReplyContext()
            Else
                Me.LKCampaignStageModel = objItemResponse.Model
            End If
        End If

        Return New ServerReplyContext()
    End Function

#End Region

End Class
