' Provides view models for a report technique level lookup list. The collection fetches items
' through ReportTechniqueLevelProxy, wraps each model in an item view model, and exposes a
' filtered view. The item view model reads ID, ReportTechnique and ReportLevel from its model.
' LoadLookupItemsAsync replaces VMLK, optionally auto-selects an item, then raises VMFilteredLK so
' bindings re-read the filter. Labels and visibility flags come from user settings, with
' language-string fallbacks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportTechniqueLevelViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        ' The reply is returned to the caller whatever its outcome, so the caller decides how to
        ' report a failed lookup.
        Dim rVal = Await (New ReportTechniqueLevelProxy).ReportTechniqueLevelLookupAsync(Predicate)

        ' A failed reply still replaces VMLK with a new empty collection, so items from an earlier
        ' load do not stay listed.
        If (Not rVal.Success) Then
            VMLK = New ObjectModel.ObservableCollection(Of LKReportTechniqueLevelViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKReportTechniqueLevelViewModel)
            For Each c As LKReportTechniqueLevelModel In rVal.ModelList
                ' Each wrapper gets ParentCollection set to this collection, so the item can reach
                ' its owner.
                VMLK.Add(New LKReportTechniqueLevelViewModel With {.LKReportTechniqueLevelModel = c, .ParentCollection = Me})
            Next
        End If

        ' Auto-selection runs only when at least one item loaded; index -1 asks SetSelectedAsync
        ' for the first shown, non-archived item.
        If (AutoSelect AndAlso VMLK.Count > 0) Then
            Await Me.SetSelectedAsync(-1)
        End If

        ' VMFilteredLK is computed and has no setter, so its change must be raised explicitly
        ' after VMLK is replaced.
        RaisePropertyChanged("VMFilteredLK")
        Return rVal
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' With -1, the first filtered item whose ShowItem is true and Archive is false is chosen,
        ' or Nothing when none qualifies. Any other index picks that position in the filtered
        ' list, or Nothing when it is out of range.
        If (Index = -1) Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportTechniqueLevelViewModel)
        Get
            Dim filterID As Guid
            ' A filter shaped like a hyphenated GUID (36 characters with '-' at index 8, the
            ' 8-4-4-4-12 layout) that also parses is matched by ID only and skips the text filter.
            ' A pasted item ID therefore yields just that item.
            If (Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Me.VMLK IsNot Nothing AndAlso Guid.TryParse(Me.LKFilter, filterID)) Then
                Return Me.VMLK.Where(Function(x) x.ID = filterID)
            End If

            Try
                If (VMLK Is Nothing) Then
                    Return Nothing
                End If

                ' The base class filter result is used when present; when it returns Nothing, the
                ' unfiltered VMLK is returned.
                Dim rVal As IEnumerable(Of LKReportTechniqueLevelViewModel) = Me.GetFilteredLKList
                If (rVal IsNot Nothing) Then Return rVal

                Return Me.VMLK
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK() As ObjectModel.ObservableCollection(Of LKReportTechniqueLevelViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of LKReportTechniqueLevelViewModel))
            ' The handler is detached from the old collection before it is replaced. Otherwise the
            ' discarded collection would keep calling ListChanged and keep this object referenced.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObjectModel.ObservableCollection(Of LKReportTechniqueLevelViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Does nothing when no list is loaded or no item has the given ID. Otherwise the matching item
    ''' is notified through LookupChanged.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If (VMLK Is Nothing) Then Return
        Dim item As LKReportTechniqueLevelViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If (item IsNot Nothing) Then item.LookupChanged("")

    End Sub


End Class

Public Class LKReportTechniqueLevelViewModel
    Inherits LKBaseViewModel
    Implements ILKReportTechniqueLevelViewModel


    ''' <summary>
    ''' The model is kept in the base class's LKBaseModel, so base members and this typed property
    ''' work on the same instance.
    ''' </summary>
    Public Property LKReportTechniqueLevelModel() As LKReportTechniqueLevelModel Implements ILKReportTechniqueLevelViewModel.LKReportTechniqueLevelModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal Value As LKReportTechniqueLevelModel)
            LKBaseModel = Value
            RaisePropertyChanged("LKReportTechniqueLevelModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' In design mode, or before a model is assigned, the model is not read.
            If (Bootstrapper.IsDesignMode) OrElse (LKReportTechniqueLevelModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKReportTechniqueLevelModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueLevel_Label() As String
        Get
            Dim rVal As String = ""
            ' A user-defined label from UserGetLabelDsc takes precedence. Otherwise the language
            ' string for the key is used, with an English default.
            If Not UserGetLabelDsc("ReportTechniqueLevel", rVal) Then rVal = XperiosLanguage.GetLanguageString("ReportTechniqueLevel", "Report Technique Level")
            Return rVal
        End Get
    End Property
    Public ReadOnly Property ReportTechniqueLevel_Visible() As Boolean
        Get
            ' Hide maps to False, Show and Notspecified map to True, and any other value maps to
            ' False.
            Select Case UserCodeCheckVisibility("ReportTechniqueLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportTechnique() As Guid Implements ILKReportTechniqueLevelViewModel.ReportTechnique
        Get
            If (Bootstrapper.IsDesignMode) OrElse (LKReportTechniqueLevelModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKReportTechniqueLevelModel.ReportTechnique
            End If
        End Get
    End Property

    Public ReadOnly Property ReportTechnique_Label() As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("ReportTechnique", rVal) Then rVal = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
            Return rVal
        End Get
    End Property
    Public ReadOnly Property ReportTechnique_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTechnique")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReportLevel() As Guid Implements ILKReportTechniqueLevelViewModel.ReportLevel
        Get
            If (Bootstrapper.IsDesignMode) OrElse (LKReportTechniqueLevelModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKReportTechniqueLevelModel.ReportLevel
            End If
        End Get
    End Property

    Public ReadOnly Property ReportLevel_Label() As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("ReportLevel", rVal) Then rVal = XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
            Return rVal
        End Get
    End Property
    Public ReadOnly Property ReportLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Fetches only when no model is assigned yet. On failure the model stays Nothing and the
    ''' proxy's failure reply is returned. On success, or when a model was already loaded, a new
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If (Me.LKReportTechniqueLevelModel Is Nothing) Then
            Dim rVal = Await (New ReportTechniqueLevelProxy).ReportTechniqueLevelLookupItemAsync(ID)
            If (Not rVal.Success) Then Return rVal.ToServerReplyContext
            Me.LKReportTechniqueLevelModel = rVal.Model
        End If
        Return New ServerReplyContext
    End Function

End Class
