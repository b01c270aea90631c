' Loads learning-method lookup entries from the server, wraps each model in an item view model,
' and offers a filtered, size-capped list to pick from. LoadLookupItemsAsync replaces vmLK,
' announces a change to vmFilteredLK, and then selects a default entry through SetSelected.
' vmFilteredLK is worked out again on every read from vmLK, the archive setting and the take limit
' on EnsembleViewModel. Each item reads its values from the wrapped model and returns placeholders
' in design mode or when no model is set, while its labels and visibility come from the per-user
' settings helpers.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKLearningMethodViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for vmLK; the setter keeps the CollectionChanged handler attached only to the
    ''' collection currently held here.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKLearningMethodViewModel)

    ''' <summary>
    ''' Computed on every read, never stored. When GetFilteredLKList returns a list, that list is
    ''' used; otherwise a case-insensitive prefix match of LearningMethodDsc against LKFilter is
    ''' applied. For example, with LKFilter "le" and items "Lecture", "Self-study" and "LEARN", both
    ''' "Lecture" and "LEARN" match, and a LookupTakeNo of 1 keeps only "Lecture".
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As ienumerable(Of LKLearningMethodViewModel)
        Get
            Try
                If vmLK Is Nothing Then Return Nothing

                ' A non-Nothing result here takes precedence, so LKFilter is not applied to it;
                ' only the archive rule and the take limit still apply.
                Dim test As ienumerable(Of LKLearningMethodViewModel) = GetFilteredLKList()
                If test IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return test.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return test.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Where(Function(x) x.LearningMethodDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) (x.LearningMethodDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception raised while filtering yields Nothing instead of propagating.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKLearningMethodViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKLearningMethodViewModel))
            ' Detaching first means the replaced collection no longer calls ListChanged after the
            ' swap.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Index -1 picks the first shown, unarchived entry in the filtered list. Any other index is a
    ''' position in the filtered list, not in vmLK, and an index past the end gives Nothing through
    ''' ElementAtOrDefault.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    ''' <summary>
    ''' Searches the full vmLK, not the filtered view, so entries hidden by the filter are still
    ''' refreshed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim lk As LKLearningMethodViewModel = vmLK.Where(Function(p) p.ID = ID).FirstOrDefault
        If lk IsNot Nothing Then lk.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Always builds a fresh collection, so earlier items are discarded whether the server call
    ''' succeeds or fails. The server reply is returned unchanged so the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As LearningMethodProxy = New LearningMethodProxy()
        Dim lr As ServerLKModelListReplyContext(Of LKLearningMethodModel) = Await proxy.LearningMethodLookupAsync(Predicate, UseMaster)

        If lr.Success = False Then
            ' On failure the list is set to empty rather than left as before, so bindings show no
            ' stale entries.
            vmLK = New ObservableCollection(Of LKLearningMethodViewModel)()
        Else
            vmLK = New ObservableCollection(Of LKLearningMethodViewModel)()
            For Each lm As LKLearningMethodModel In lr.ModelList
                ' ParentCollection links each item back to this collection.
                Dim lkm As LKLearningMethodViewModel = New LKLearningMethodViewModel() With {.LKLearningMethodModel = lm, .ParentCollection = Me}
                vmLK.Add(lkm)
            Next
        End If
        ' The vmLK setter raises only "vmLK", so the computed filtered list needs its own
        ' notification.
        RaisePropertyChanged("vmFilteredLK")
        ' An empty result leaves CurrentLKModel as it was.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return lr
    End Function
End Class

Public Class LKLearningMethodViewModel
    Inherits LKBaseViewModel
    Implements ILKLearningMethodViewModel

    Public Property LKLearningMethodModel As LKLearningMethodModel Implements ILKLearningMethodViewModel.LKLearningMethodModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKLearningMethodModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKLearningMethodModel.ID
        End Get
    End Property

    Public ReadOnly Property LearningMethod_Label As String
        Get
            Dim TheLabel As String = ""
            ' UserGetLabelDsc fills TheLabel through its argument when the user has a custom
            ' label. Otherwise the language lookup is used, with the given English text as its
            ' default.
            If UserGetLabelDsc("LearningMethod", TheLabel) = False Then TheLabel = Language.GetLanguageString("LearningMethod", "Learning Method")
            Return TheLabel
        End Get
    End Property

    Public ReadOnly Property LearningMethod_Visible As Boolean
        Get
            ' No data check is done here, so YesIfDataIsPresent counts as visible, the same as
            ' Yes.
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LearningMethod")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.YesIfDataIsPresent
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc As String Implements ILKLearningMethodViewModel.LearningMethodDsc
        Get
            If Bootstrapper.isDesignMode = True Then Return "(LearningMethodDsc Value)"
            If LKLearningMethodModel Is Nothing Then Return "(LearningMethodDsc Value)"
            Return LKLearningMethodModel.LearningMethodDsc
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc_Label As String
        Get
            Dim TheLabel As String = ""
            If UserGetLabelDsc("LearningMethodDsc", TheLabel) = False Then TheLabel = Language.GetLanguageString("LearningMethodDsc", "Learning Method")
            Return TheLabel
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc_Visible As Boolean
        Get
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("LearningMethodDsc")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.YesIfDataIsPresent
                    ' Unlike the other fields, YesIfDataIsPresent hides this one when the
                    ' description is empty.
                    If LearningMethodDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            If LKLearningMethodModel Is Nothing Then Return False
            Return LKLearningMethodModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim TheLabel As String = ""
            If UserGetLabelDsc("Archive", TheLabel) = False Then TheLabel = Language.GetLanguageString("Archive", "Archive")
            Return TheLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim vis As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Archive")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.YesIfDataIsPresent
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back twice: GetAbbrv first, then an abbreviation built from DisplayName, which itself
    ''' falls back to LearningMethodDsc.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim abbrv As String = GetAbbrv()
            If abbrv = "" Then abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim TheDisplayName As String = GetDisplayName()
            If TheDisplayName = "" Then TheDisplayName = LearningMethodDsc
            Return TheDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Fetches one entry by ID. On failure the converted reply is returned and the current model is
    ''' kept; on success the model is replaced and a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As LearningMethodProxy = New LearningMethodProxy()
        Dim lr As ServerLKModelReplyContext(Of LKLearningMethodModel) = Await proxy.LearningMethodLookupItemAsync(ID, False)

        If lr.Success = False Then
            Return lr.ToServerReplyContext()
        End If
        LKLearningMethodModel = lr.Model
        Return New ServerReplyContext()
    End Function
End Class
