' Loads lookup records for vision observation question responses through a data proxy and wraps
' each model in an item view model that points back to the collection. The VMLK setter moves the
' CollectionChanged subscription from the old list to the new one. LoadLookupItemsAsync replaces
' VMLK, can auto-select the first shown, non-archived item, and then announces the computed
' VMFilteredLK. The item class keeps its model in the base LKBaseModel and returns placeholders in
' design mode or when no model is set. Its label and visibility properties check user settings
' first, and EnsureItemLoadedAsync fetches a model by ID on demand.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKVisionObservationQuestionResponseViewModelCollection
    Inherits LKBaseViewModelCollection
    '-----------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVisionObservationQuestionResponseViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 has the shape of a hyphenated GUID
            ' string, so it is matched against item IDs directly and GetFilteredLKList is
            ' bypassed.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' Both the ID text and the filter are uppercased, so the filter's case does not
                ' matter; with a full 36-character filter, Contains only matches the item whose ID
                ' text is that string.
                Return VMLK.Where(Function(m) (m.ID.ToString.ToUpper.Contains(LKFilter.ToUpper) = True))
            Else
                Try
                    ' With no list loaded, consumers get Nothing rather than an empty sequence.
                    If VMLK Is Nothing Then Return Nothing
                    Dim Result As IEnumerable(Of LKVisionObservationQuestionResponseViewModel) = GetFilteredLKList()
                    ' If GetFilteredLKList gives Nothing, no filtering is applied and the whole
                    ' VMLK is returned.
                    If Result IsNot Nothing Then Return Result
                    Return VMLK
                Catch ex As Exception
                    ' Any exception while filtering makes the property Nothing, the same result as
                    ' having no list.
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    '-----------------------------------------------------------------------------------------------------------------------
    Private m_vmLK As ObservableCollection(Of LKVisionObservationQuestionResponseViewModel)
    Public Property VMLK As ObservableCollection(Of LKVisionObservationQuestionResponseViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKVisionObservationQuestionResponseViewModel))
            ' Detaching from the outgoing collection stops it from calling ListChanged, and from
            ' holding a reference to this object, after it has been replaced.
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Raised on every assignment, even when the same instance is assigned again.
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID not present in VMLK is skipped, because FirstOrDefault gives Nothing when no item
        ' matches.
        VMLK.Where(Function(m) m.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        ' The predicate goes to the proxy unchanged; the default empty string is passed through
        ' as-is.
        Dim ServerReply = Await (New DataProxy.VisionObservationQuestionResponseProxy).VisionObservationQuestionResponseLookupAsync(Predicate)
        ' On failure VMLK is still replaced with an empty collection, so items from an earlier
        ' load do not remain, and the failed reply is returned to the caller.
        If Not ServerReply.Success Then
            VMLK = New ObservableCollection(Of LKVisionObservationQuestionResponseViewModel)
        Else
            VMLK = New ObservableCollection(Of LKVisionObservationQuestionResponseViewModel)
            For Each item In ServerReply.ModelList
                ' ParentCollection = Me gives each item a link back to this collection.
                VMLK.Add(New LKVisionObservationQuestionResponseViewModel With {.LKVisionObservationQuestionResponseModel = item, .ParentCollection = Me})
            Next
        End If

        ' Auto-selection runs only when AutoSelect is set and at least one item arrived; -1 asks
        ' SetSelectedAsync for the first suitable item, not for a position.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        ' VMFilteredLK has no backing field and is recomputed on read, so its change has to be
        ' raised by hand after VMLK is replaced.
        RaisePropertyChanged(NameOf(VMFilteredLK))

        Return ServerReply
    End Function
    '-----------------------------------------------------------------------------------------------------------------------
    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' -1 is a sentinel: pick the first item of the filtered view with ShowItem set and Archive
        ' clear; FirstOrDefault passes Nothing if no item qualifies.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) (x.ShowItem And Not x.Archive)).FirstOrDefault)
        Else
            ' Any other index counts positions in the filtered sequence, not in VMLK, so the same
            ' index can point to different items under different filters.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
    '-----------------------------------------------------------------------------------------------------------------------
End Class
''' <summary>
''' Item view model for one lookup record, exposing the model's fields with localized labels and
''' visibility flags for binding.
''' </summary>
Public Class LKVisionObservationQuestionResponseViewModel

    Inherits LKBaseViewModel
    Implements Tortenix.Xperios.ViewModels.ILKVisionObservationQuestionResponseViewModel

#Region "Model"
    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so base members and this typed property
    ''' share one object.
    ''' </summary>
    Public Property LKVisionObservationQuestionResponseModel As Tortenix.Xperios.Models.LKVisionObservationQuestionResponseModel Implements Tortenix.Xperios.ViewModels.ILKVisionObservationQuestionResponseViewModel.LKVisionObservationQuestionResponseModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As Tortenix.Xperios.Models.LKVisionObservationQuestionResponseModel)
            Me.LKBaseModel = value
            RaisePropertyChanged(NameOf(LKVisionObservationQuestionResponseModel))
        End Set
    End Property
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The all-zero GUID stands in for the ID in the designer or before a model is
            ' assigned.
            If Bootstrapper.IsDesignMode = True OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationQuestionResponseModel.ID
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionResponse_Label As String
        Get
            Dim Result As String = ""
            ' UserGetLabelDsc fills Result by reference when a user-defined label exists;
            ' otherwise the language table is consulted with the English text as fallback. The key
            ' here is a literal, while the other labels use NameOf.
            If UserGetLabelDsc("VisionObservationQuestionResponse", Result) = False Then Result = XperiosLanguage.GetLanguageString("VisionObservationQuestionResponse", "Vision Observation Question Response")
            Return Result
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionResponse_Visible As Boolean
        Get
            ' Hide maps to False, and Show and Notspecified both map to True; any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("VisionObservationQuestionResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse As Guid Implements Tortenix.Xperios.ViewModels.ILKVisionObservationQuestionResponseViewModel.VisionObservationCategoryResponse
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationQuestionResponseModel.VisionObservationCategoryResponse
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Label As String
        Get
            Dim Result As String = ""
            ' NameOf yields "VisionObservationCategoryResponse", so the same key is used for the
            ' user label and the language lookup.
            If UserGetLabelDsc(NameOf(VisionObservationCategoryResponse), Result) = False Then Result = XperiosLanguage.GetLanguageString(NameOf(VisionObservationCategoryResponse), "Vision Observation Category Response")
            Return Result
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategoryResponse))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion As Guid Implements Tortenix.Xperios.ViewModels.ILKVisionObservationQuestionResponseViewModel.VisionObservationQuestion
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationQuestionResponseModel.VisionObservationQuestion
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationQuestion), Result) = False Then Result = XperiosLanguage.GetLanguageString(NameOf(VisionObservationQuestion), "Vision Observation Question")
            Return Result
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationQuestion))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SelectedAnswer As Byte Implements Tortenix.Xperios.ViewModels.ILKVisionObservationQuestionResponseViewModel.SelectedAnswer
        Get
            ' The design-time and no-model placeholder for the answer is 1, not 0.
            If Bootstrapper.IsDesignMode = True OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return 1
            Return LKVisionObservationQuestionResponseModel.SelectedAnswer
        End Get
    End Property
    Public ReadOnly Property SelectedAnswer_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(SelectedAnswer), Result) = False Then Result = XperiosLanguage.GetLanguageString(NameOf(SelectedAnswer), "Selected Answer")
            Return Result
        End Get
    End Property
    Public ReadOnly Property SelectedAnswer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SelectedAnswer))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Notes As String Implements Tortenix.Xperios.ViewModels.ILKVisionObservationQuestionResponseViewModel.Notes
        Get
            ' Placeholder text shown in the designer or when no model is loaded.
            If Bootstrapper.IsDesignMode = True OrElse LKVisionObservationQuestionResponseModel Is Nothing Then Return "(Notes Value)"
            Return LKVisionObservationQuestionResponseModel.Notes
        End Get
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc(NameOf(Notes), Result) = False Then Result = XperiosLanguage.GetLanguageString(NameOf(Notes), "Notes")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike the other fields, Notes with no explicit setting is shown only when it
                ' has text; in VB, Nothing compares equal to "", so missing notes are hidden too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Notes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Display text comes from the base class's GetDisplayName.
            Return GetDisplayName()
        End Get
    End Property
#End Region

#Region "Methods"
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' A fetch happens only when no model is held; if one is already present, the ID argument
        ' is ignored.
        If LKVisionObservationQuestionResponseModel Is Nothing Then
            Dim ServerReply = Await (New DataProxy.VisionObservationQuestionResponseProxy).VisionObservationQuestionResponseLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call will try the fetch again.
            If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext
            ' Assigning through the property also raises its change notification for bound views.
            Me.LKVisionObservationQuestionResponseModel = ServerReply.Model
        End If
        Return New ServerReplyContext
    End Function
#End Region

End Class
