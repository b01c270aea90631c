' Wraps persona lookup records from the server in view models and exposes them to a UI lookup.
' LoadLookupItemsAsync fetches the records through the persona proxy and replaces vmLK with a new
' collection of LKPersonaViewModel items that point back to this collection. It then raises a
' change for the computed vmFilteredLK and picks a default current item. vmFilteredLK narrows vmLK
' either through a custom list from GetFilteredLKList or through a case-insensitive prefix match
' on PersonaDsc, optionally dropping archived items and capping the count at LookupTakeNo. Each
' item reads its values from its LKPersonaModel and resolves labels and visibility per field
' through the base class.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Public Class LKPersonaViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Computed on every read with no backing field, so bindings learn of changes only when its
    ''' name is raised, as LoadLookupItemsAsync does. Example with IncludeArchive off and LKFilter
    ''' "ab": items "Abel" (archived), "Abby" and "Carl" yield only "Abby", and at most LookupTakeNo
    ''' items come back. Exceptions thrown while building the query, such as from GetFilteredLKList,
    ''' yield Nothing; the Where lambdas run later, when the result is enumerated.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKPersonaViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try 'Filter or not 
                Dim ls As IEnumerable(Of LKPersonaViewModel) = GetFilteredLKList() ' Provides mechanism to filter the lk list
                If ls IsNot Nothing Then
                    ' A custom list still honours the archive setting and the take limit, but it
                    ' is not matched against LKFilter here.
                    If EnsembleViewModel.IncludeArchive Then
                        Return ls.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return ls.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else 'Default Behaviour

                    ' Both sides are lowercased so the prefix match ignores case.
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.PersonaDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) (x.PersonaDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The backing field is kept separate so the setter can move the CollectionChanged subscription
    ''' from the old collection to the new one.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKPersonaViewModel)
    Public Property vmLK As ObservableCollection(Of LKPersonaViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKPersonaViewModel))
            ' Unhooking the old collection before the swap stops a replaced list from still
            ' calling ListChanged. The new one is hooked only if it is not Nothing, so assigning
            ' Nothing is allowed.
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
#Region "Filtering the List"

    ''' <summary>
    ''' Index -1 picks the first filtered item that is shown and not archived. Any other index is
    ''' taken from vmFilteredLK by position, and an out-of-range index sets CurrentLKModel to
    ''' Nothing.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

#End Region 'Filtering the List
#Region "Comms"
    ''' <summary>
    ''' Searches the full vmLK rather than the filtered view, so an item hidden by the filter is
    ''' still refreshed; an unknown ID does nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim LKM As LKPersonaViewModel = vmLK.Where(Function(LK As LKPersonaViewModel) LK.ID = ID).FirstOrDefault
        If LKM IsNot Nothing Then LKM.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Always replaces vmLK with a fresh collection, so a failed call leaves an empty list rather
    ''' than stale items. The server reply is returned so the caller can check Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim dp As New DataProxy.PersonaProxy
        Dim em As ServerLKModelListReplyContext(Of LKPersonaModel) = Await dp.PersonaLookupAsync(Predicate, UseMaster)
        If Not em.Success Then
            vmLK = New ObservableCollection(Of LKPersonaViewModel)
        Else
            vmLK = New ObservableCollection(Of LKPersonaViewModel)
            ' Each item gets this collection as ParentCollection, linking it back to the owning
            ' lookup.
            For Each m In em.ModelList
                vmLK.Add(New LKPersonaViewModel With {.LKPersonaModel = m, .ParentCollection = Me})
            Next
        End If
        ' vmFilteredLK is computed, so it needs an explicit notification after vmLK is replaced.
        RaisePropertyChanged("vmFilteredLK")
        ' A default selection is made only when items exist.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If

        Return em
    End Function
#End Region 'Comms
End Class

''' <summary>
''' View model for one persona lookup row. Its model-backed getters return placeholders in design
''' mode or when LKPersonaModel is not set, so they do not read through a missing model.
''' </summary>
Public Class LKPersonaViewModel
    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKPersonaViewModel

#Region "Model Binding"
    Public Property LKPersonaModel As LKPersonaModel Implements ILKPersonaViewModel.LKPersonaModel
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPersonaModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKPersonaModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The label prefers a user-defined text written into ret by UserGetLabelDsc, and otherwise
    ''' falls back to the language string with the second argument as its default text. The other
    ''' _Label properties follow the same pattern.
    ''' </summary>
    Public ReadOnly Property Persona_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("Persona", ret) Then ret = Language.GetLanguageString("Persona", "Persona")
            Return ret
        End Get
    End Property
    Public ReadOnly Property Persona_Visible As Boolean
        Get
            ' For this field IfHasData is treated like Visible, and unrecognised results hide it.
            Select Case UserCodeCheckVisibility("Persona")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.IfHasData : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PersonaDsc As String Implements ILKPersonaViewModel.PersonaDsc
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPersonaModel Is Nothing Then
                Return "(PersonaDsc Value)"
            Else
                Return LKPersonaModel.PersonaDsc
            End If
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PersonaDsc", ret) Then ret = Language.GetLanguageString("PersonaDsc", "Persona")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PersonaDsc")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                ' Here IfHasData hides the field when PersonaDsc is an empty string.
                Case CheckVisibilityEnum.IfHasData : If PersonaDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc As String Implements ILKPersonaViewModel.PersonaFullDsc
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPersonaModel Is Nothing Then
                Return "(PersonaFullDsc Value)"
            Else
                Return LKPersonaModel.PersonaFullDsc
            End If
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PersonaFullDsc", ret) Then ret = Language.GetLanguageString("PersonaFullDsc", "Persona Full")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PersonaFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PersonaFullDsc")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.IfHasData : If PersonaFullDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKPersonaModel Is Nothing Then
                Return False
            Else
                Return LKPersonaModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("Archive", ret) Then ret = Language.GetLanguageString("Archive", "Archive")
            Return ret
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.IfHasData : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region 'Model Binding

    ''' <summary>
    ''' Falls back from GetAbbrv to an abbreviation of DisplayName, which can itself fall back to
    ''' PersonaDsc. An item with no custom texts is therefore abbreviated from its description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim sR As String = GetAbbrv()
            If sR = "" Then sR = Tortenix.Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return sR
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' An empty result from GetDisplayName falls back to PersonaDsc.
            Dim sR As String = GetDisplayName()

            If sR = "" Then sR = PersonaDsc

            Return sR
        End Get
    End Property
#Region "Comms"
    ''' <summary>
    ''' On failure the reply is converted and returned without touching LKPersonaModel. On success
    ''' the model is replaced and a new ServerReplyContext is returned instead of sR.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim dp As New DataProxy.PersonaProxy
        Dim sR As ServerLKModelReplyContext(Of LKPersonaModel) = Await dp.PersonaLookupItemAsync(ID, False)
        If Not sR.Success Then Return sR.ToServerReplyContext
        Me.LKPersonaModel = sR.Model
        Return New ServerReplyContext
    End Function
#End Region 'Comms
End Class
