' Loads lookup entries for vision observation category responses through a proxy and wraps each
' returned model in an item view model, exposing them as an observable collection plus a filtered
' view. LoadLookupItemsAsync replaces VMLK, whose setter moves the CollectionChanged handler to
' the new collection; it can then auto-select an entry and announces that the filtered list
' changed. Each item reads its values from the model held in the base class's LKBaseModel and
' falls back to fixed values in design mode or when no model is set. Each field is paired with a
' label and a visibility flag resolved through user-code hooks, and EnsureItemLoadedAsync fetches
' a single model on demand.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Public Class LKVisionObservationCategoryResponseViewModelCollection
    Inherits LKBaseViewModelCollection


    Public Sub New()

    End Sub

    ''' <summary>
    ''' The text branch returns Nothing when VMLK is Nothing or when anything inside the Try throws.
    ''' If GetFilteredLKList returns Nothing, the whole unfiltered VMLK is returned instead.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationCategoryResponseViewModel)
        Get
            ' A filter of 36 characters with a hyphen at position 8 has the text shape of a
            ' GUID; in that case only the entry with that ID is returned and no text filtering is applied.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) String.Equals(x.ID.ToString(), LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing

                    ' If the filtered list is not an IEnumerable of this item type, CType throws,
                    ' and the Catch turns that into a Nothing result.
                    Dim result = CType(GetFilteredLKList(), IEnumerable(Of LKVisionObservationCategoryResponseViewModel))

                    If result IsNot Nothing Then
                        Return result
                    Else
                        Return VMLK
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property


    Private m_vmLK As ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)


    Public Property VMLK() As ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationCategoryResponseViewModel))
            ' Detaching from the old collection before the swap stops it from still calling
            ' ListChanged after it has been replaced. A Nothing value is accepted and simply
            ' leaves no handler attached.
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

    ''' <summary>
    ''' Handles CollectionChanged of the current VMLK. Its body is empty, so adding or removing
    ''' items raises no notice of its own; notices come only from the VMLK setter and
    ''' LoadLookupItemsAsync.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Precondition: an item with this ID must be in VMLK, because FirstOrDefault yields Nothing
    ''' when none matches and the LookupChanged call would then throw.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Predicate is passed unchanged to the proxy lookup, and the proxy reply is returned to the
    ''' caller whether or not it succeeded.
    ''' </summary>
    Public Overloads Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim proxy As New VisionObservationCategoryResponseProxy()
        Dim rvData = Await proxy.VisionObservationCategoryResponseLookupAsync(Predicate)
        If Not rvData.Success Then
            ' On failure VMLK still becomes a new empty collection, so bound views show no entries
            ' rather than those from an earlier load.
            VMLK = New ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKVisionObservationCategoryResponseViewModel)()
            For Each item In rvData.ModelList
                ' ParentCollection links each item back to this collection.
                VMLK.Add(New LKVisionObservationCategoryResponseViewModel() With {.LKVisionObservationCategoryResponseModel = item, .ParentCollection = Me})
            Next
        End If
        ' Index -1 asks SetSelectedAsync for the first shown, non-archived entry; nothing is
        ' selected when AutoSelect is off or the list is empty.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' VMFilteredLK is computed from VMLK, so it must be announced again after VMLK has been
        ' replaced and filled.
        RaisePropertyChanged("VMFilteredLK")
        Return rvData
    End Function
    ''' <summary>
    ''' Index counts positions in the filtered sequence, not in VMLK, so the same index can point at
    ''' different items under different filters.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If no filtered entry has ShowItem set and Archive cleared, FirstOrDefault passes
            ' Nothing to SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class

''' <summary>
''' Item view model over one lookup model; the model is stored in the base class's LKBaseModel,
''' which this class and its base share.
''' </summary>
Public Class LKVisionObservationCategoryResponseViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationCategoryResponseViewModel


    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' The fixed GUID parsed below is returned instead of reading the model, both in design
            ' mode and when no model has been assigned yet.
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKVisionObservationCategoryResponseModel.ID
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property
    ''' <summary>
    ''' Reading and writing go through LKBaseModel, so a model assigned via the base class shows up
    ''' here too; the setter announces only this property's name.
    ''' </summary>
    Public Property LKVisionObservationCategoryResponseModel As LKVisionObservationCategoryResponseModel Implements ILKVisionObservationCategoryResponseViewModel.LKVisionObservationCategoryResponseModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKVisionObservationCategoryResponseModel)
            Me.LKBaseModel = value
            RaisePropertyChanged("LKVisionObservationCategoryResponseModel")
        End Set
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Label As String
        Get
            Dim rValue As String = ""
            ' A label supplied by the user-code hook wins; otherwise the language lookup is used,
            ' with the English text as its default.
            If Not UserGetLabelDsc("VisionObservationCategoryResponse", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("VisionObservationCategoryResponse", "Vision Observation Category Response")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Visible As Boolean
        Get
            ' Hide and any unlisted value give False; Show and Notspecified give True.
            Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse")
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
    Public ReadOnly Property VisionObservationCategory As Guid Implements ILKVisionObservationCategoryResponseViewModel.VisionObservationCategory
        Get
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKVisionObservationCategoryResponseModel.VisionObservationCategory
            End If
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc("VisionObservationCategory", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory")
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
    Public ReadOnly Property VisionObservationSectionResponse As Guid? Implements ILKVisionObservationCategoryResponseViewModel.VisionObservationSectionResponse
        Get
            ' With no model this returns the fixed parsed GUID rather than Nothing, so callers
            ' testing for Nothing see a value.
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKVisionObservationCategoryResponseModel IsNot Nothing AndAlso LKVisionObservationCategoryResponseModel.VisionObservationSectionResponse.HasValue Then
                Return LKVisionObservationCategoryResponseModel.VisionObservationSectionResponse
            Else
                ' A model whose section response has no value yields Nothing.
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc("VisionObservationSectionResponse", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationSectionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other flags, Notspecified depends on data: a loaded model with no
                    ' section response hides the field, while design mode or a missing model shows
                    ' it because the getter then returns a GUID.
                    If VisionObservationSectionResponse Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property NoOfQuestionsAnswered As Byte Implements ILKVisionObservationCategoryResponseViewModel.NoOfQuestionsAnswered
        Get
            If Bootstrapper.IsDesignMode OrElse LKVisionObservationCategoryResponseModel Is Nothing Then
                ' Design mode and a missing model both report 1 rather than reading the model.
                Return 1
            Else
                Return LKVisionObservationCategoryResponseModel.NoOfQuestionsAnswered
            End If
        End Get
    End Property
    Public ReadOnly Property NoOfQuestionsAnswered_Label As String
        Get
            Dim rValue As String = ""
            If Not UserGetLabelDsc("NoOfQuestionsAnswered", rValue) Then
                rValue = XperiosLanguage.GetLanguageString("NoOfQuestionsAnswered", "No Of Questions Answered")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property NoOfQuestionsAnswered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfQuestionsAnswered")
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


    ''' <summary>
    ''' Fetches only when no model is set yet; an already loaded model is kept even if its ID
    ''' differs from the one passed in.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKVisionObservationCategoryResponseModel Is Nothing Then
            Dim proxy As New VisionObservationCategoryResponseProxy()
            Dim res1 = Await proxy.VisionObservationCategoryResponseLookupItemAsync(ID)
            ' On failure the proxy reply is converted and returned, and the model stays Nothing,
            ' so a later call retries the fetch.
            If Not res1.Success Then
                Return res1.ToServerReplyContext
            End If
            LKVisionObservationCategoryResponseModel = res1.Model
        End If

        ' A new ServerReplyContext is returned both after a successful fetch and when nothing
        ' needed loading.
        Return New ServerReplyContext()

    End Function

End Class
