' Builds language lookup view models for pick lists. LoadLookupItemsAsync fetches language models
' through LanguageProxy and wraps each one in an LKLanguageViewModel whose ParentCollection points
' back to the collection. It then replaces VMLK, can auto-select the current item, and signals
' that VMFilteredLK changed. VMFilteredLK narrows VMLK either to an exact ID, when the filter
' looks like a GUID, or to a list capped at LookupTakeNo. Each item exposes model fields with
' design-time placeholders, plus per-field labels and visibility flags that user settings can
' override.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKLanguageViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing field for VMLK, which the setter keeps subscribed to ListChanged.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKLanguageViewModel)

    Public Sub New()

    End Sub
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLanguageViewModel)
        Get
            ' A filter of 36 characters with a dash at index 8 has the 8-4-4-4-12 GUID layout. It
            ' is matched case-insensitively against each item's ID text, and neither the archive
            ' rule nor the LookupTakeNo cap applies. If VMLK is Nothing, this path is skipped, and
            ' the Else branch then returns Nothing.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" AndAlso Me.VMLK IsNot Nothing Then
                Return Me.VMLK.Where(Function(x) x.ID.ToString.ToLower = Me.LKFilter.ToLower)
            Else
                Try
                    If Me.VMLK Is Nothing Then Return Nothing
                    ' When the base class's GetFilteredLKList gives a sequence, it wins over the
                    ' prefix match below.
                    Dim SortedList As IEnumerable(Of LKLanguageViewModel) = Me.GetFilteredLKList
                    If SortedList IsNot Nothing Then
                        ' IncludeArchive decides whether archived items stay in the result, and
                        ' LookupTakeNo caps the count in both branches.
                        If XperiosViewModel.IncludeArchive = True Then
                            Return SortedList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return SortedList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                    ' The prefix match lower-cases both sides, so a filter of "en" keeps an item
                    ' whose LanguageDsc is "English". The Where and Take calls are deferred, so
                    ' the predicate runs only when a caller enumerates the result.
                    If XperiosViewModel.IncludeArchive = True Then
                        Return Me.VMLK.Where(Function(x) x.LanguageDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(x) x.Archive = False AndAlso x.LanguageDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Catch ex As Exception

                End Try
            End If
            Return Nothing
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKLanguageViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKLanguageViewModel))
            ' The handler is removed from the old collection before the swap, so a replaced list
            ' stops calling ListChanged. The setter raises a change only for VMLK, and
            ' LoadLookupItemsAsync raises VMFilteredLK itself.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Looks up the item by ID in the full VMLK list, not the filtered one, and asks it to
        ' refresh its lookup bindings.
        Dim CurVM As LKLanguageViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        CurVM.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ProxyLK As New LanguageProxy
        ' Predicate is passed unchanged to the proxy. An empty string is the default.
        Dim ModelLK As ServerLKModelListReplyContext(Of LKLanguageModel) = Await ProxyLK.LanguageLookupAsync(Predicate)
        ' A failed call still leaves VMLK as a new empty collection rather than Nothing. Either
        ' way the reply is returned, so the caller can inspect Success.
        If ModelLK.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKLanguageViewModel)()
        Else
            Me.VMLK = New ObservableCollection(Of LKLanguageViewModel)()
            For Each CurModel As LKLanguageModel In ModelLK.ModelList
                ' Each wrapper gets its model and a back-reference to this collection.
                Me.VMLK.Add(New LKLanguageViewModel With {.LKLanguageModel = CurModel, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection runs only when items were loaded. It uses index -1, which means "the item
        ' flagged as current".
        If Me.AutoSelect = True AndAlso Me.VMLK.Count > 0 Then Await Me.SetSelectedAsync(-1)
        Me.RaisePropertyChanged("VMFilteredLK")
        Return ModelLK
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' With -1, the first filtered item whose IsCurrent is True is chosen. If none is,
            ' Nothing is passed on.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault())
        Else
            ' In VB, indexing an IEnumerable resolves to ElementAtOrDefault. The index counts
            ' positions in the filtered, capped sequence, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class

Public Class LKLanguageViewModel
    Inherits LKBaseViewModel
    Implements ILKLanguageViewModel

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel. DirectCast throws InvalidCastException
    ''' if a different model type was placed there.
    ''' </summary>
    Public Property LKLanguageModel As LKLanguageModel Implements ILKLanguageViewModel.LKLanguageModel
        Get
            Return DirectCast(LKBaseModel, LKLanguageModel)
        End Get
        Set(value As LKLanguageModel)
            LKBaseModel = value
            RaisePropertyChanged("LKLanguageModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In the designer, or before a model is assigned, a fixed placeholder GUID is returned
            ' instead of reading the model.
            If Bootstrapper.IsDesignMode OrElse LKLanguageModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKLanguageModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property Language_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc with a user-defined caption when one exists.
            ' Otherwise the localized string for the key is used, with "Language" as its default
            ' text. The other _Label properties follow the same pattern.
            If Not UserGetLabelDsc("Language", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Language_Visible As Boolean
        Get
            ' Hide gives False; Show and Notspecified give True; any other enum value gives False.
            Select Case UserCodeCheckVisibility("Language")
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

    Public ReadOnly Property LanguageDsc As String Implements ILKLanguageViewModel.LanguageDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKLanguageModel Is Nothing Then
                Return "(LanguageDsc Value)"
            Else
                Return LKLanguageModel.LanguageDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LanguageDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LanguageDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LanguageDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LanguageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike Language_Visible, an unspecified setting hides the field when its
                    ' value is empty. In design mode the placeholder text is not empty, so the
                    ' field shows.
                    If LanguageDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LanguageCode As String Implements ILKLanguageViewModel.LanguageCode
        Get
            If Bootstrapper.IsDesignMode OrElse LKLanguageModel Is Nothing Then
                Return "(LanguageCode Value)"
            Else
                Return LKLanguageModel.LanguageCode
            End If
        End Get
    End Property

    Public ReadOnly Property LanguageCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LanguageCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LanguageCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LanguageCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as LanguageDsc_Visible: with no user setting, an empty
                    ' LanguageCode hides the field.
                    If LanguageCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' With no model or in design mode, an item counts as not archived, so the non-archive
            ' filters in VMFilteredLK keep it.
            If Bootstrapper.IsDesignMode OrElse LKLanguageModel Is Nothing Then
                Return False
            Else
                Return LKLanguageModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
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

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty name from the base GetDisplayName wins. Only an empty one falls back to
            ' LanguageDsc.
            Dim DisplayText As String = GetDisplayName()
            If DisplayText = "" Then
                DisplayText = LanguageDsc
            End If
            Return DisplayText
        End Get
    End Property

    ''' <summary>
    ''' Fetches the model on demand, only when none is assigned yet. If a model is already present,
    ''' the ID argument is ignored and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKLanguageModel Is Nothing Then
            Dim ModelReply As ServerLKModelReplyContext(Of LKLanguageModel) = Await New LanguageProxy().LanguageLookupItemAsync(ID)
            ' On failure the model stays Nothing and the proxy's failure is returned as a plain
            ' ServerReplyContext.
            If ModelReply.Success = False Then Return ModelReply.ToServerReplyContext
            Me.LKLanguageModel = ModelReply.Model
        End If
        ' A freshly constructed ServerReplyContext signals the loaded or already-present case.
        Return New ServerReplyContext
    End Function
End Class
