' Loads exam board centre lookup items through ExamBoardCentreProxy and wraps each returned model
' in an LKExamBoardCentreViewModel whose ParentCollection points back to the loading collection.
' The collection exposes a filtered, archive-aware and size-capped sequence for binding, and
' selects from that sequence. Each item view model reads its values from the wrapped model,
' returns fixed placeholders in design mode or when no model is set, and resolves labels and
' visibility through the user-setting helpers of its base class. The required order is:
' LoadLookupItemsAsync replaces vmLK, announces vmFilteredLK, then selects a default item.
#Region "Imports"
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
#End Region
Public Class LKExamBoardCentreViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Constructors"
#End Region

#Region "Properties - Model Collection"

    ''' <summary>
    ''' The Model Collection
    ''' </summary>
    ''' <remarks></remarks>
    Private m_vmLK As ObservableCollection(Of LKExamBoardCentreViewModel)
    ''' <summary>
    ''' Uses the base-class GetFilteredLKList result when it returns one; otherwise it keeps items
    ''' whose ExamBoardCentreDsc starts with LKFilter, ignoring case. For example, filter "ab" keeps
    ''' "Abbey Centre" but not "Cabot". Archived items are dropped unless IncludeArchive is set, and
    ''' the result is capped at LookupTakeNo. The sequence is rebuilt on every read.
    ''' </summary>
    Public Overloads ReadOnly Property vmFilteredLK() As IEnumerable(Of LKExamBoardCentreViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' If the base result is not of this item type, the cast throws and the Catch below
                ' returns Nothing.
                Dim F = CType(GetFilteredLKList(), IEnumerable(Of LKExamBoardCentreViewModel))
                If F IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return F.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return F.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLK.Where(Function(x) x.ExamBoardCentreDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ExamBoardCentreDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception during filtering gives Nothing instead of an exception, so
                ' bindings see no list.
                Return Nothing
            End Try
        End Get
    End Property

    Public Overloads Property vmLK() As ObservableCollection(Of LKExamBoardCentreViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKExamBoardCentreViewModel))
            ' The handler moves from the old collection to the new one, so a replaced collection
            ' stops calling ListChanged.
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

    ''' <summary>
    ''' With -1, the first shown, non-archived item in the filtered sequence is selected, or Nothing
    ''' if there is none. Any other value is taken as a position in the filtered sequence, not in
    ''' vmLK.
    ''' </summary>
    Public Overloads Sub SetSelected(Index As Int32)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
   
    End Sub

    ''' <summary>
    ''' An ID that does not belong to an item in vmLK is ignored, since FirstOrDefault yields Nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        ' Only the first item with a matching ID is refreshed.
        Dim TheLK = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If TheLK IsNot Nothing Then TheLK.LookupChanged()

    End Sub
#End Region

    ''' <summary>
    ''' Passes Predicate and UseMaster straight to the proxy and returns its reply unchanged, so
    ''' callers check Success themselves.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim LKProxy As New ExamBoardCentreProxy
        Dim sRC = Await LKProxy.ExamBoardCentreLookupAsync(Predicate, UseMaster)
        If sRC.Success = False Then
            ' On failure vmLK becomes an empty collection rather than Nothing, so vmFilteredLK and
            ' the Count check below still work.
            vmLK = New ObservableCollection(Of LKExamBoardCentreViewModel)
        Else
            vmLK = New ObservableCollection(Of LKExamBoardCentreViewModel)
            For Each M In sRC.ModelList
                With vmLK
                    ' Setting ParentCollection lets each item reach the collection that loaded it.
                    .Add(New LKExamBoardCentreViewModel() With {.LKExamBoardCentreModel = M,
                                                                .ParentCollection = Me})
                End With
            Next

        End If
        ' vmFilteredLK has no backing field, so its change must be raised explicitly after vmLK is
        ' replaced.
        RaisePropertyChanged("vmFilteredLK")
        ' The default selection runs only when items exist. A failed load leaves the current
        ' selection untouched.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return sRC

    End Function


End Class
''' <summary>
''' View Model for LK Exam Board Centres
''' </summary>
''' <remarks></remarks>
Public Class LKExamBoardCentreViewModel
    Inherits LKBaseViewModel
    Implements ILKExamBoardCentreViewModel

#Region "Constructors"
#End Region

#Region "Properties - Model"

    ''' <summary>
    ''' Every data property below reads through this model; while it is Nothing they return
    ''' placeholders.
    ''' </summary>
    Public Property LKExamBoardCentreModel As LKExamBoardCentreModel Implements ILKExamBoardCentreViewModel.LKExamBoardCentreModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode or a missing model yields a fixed placeholder Guid, so such items can
            ' share the same ID.
            If Bootstrapper.isDesignMode = True OrElse LKExamBoardCentreModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamBoardCentreModel.ID
        End Get
    End Property

#Region "ExamBoardCentre"

    Public ReadOnly Property ExamBoardCentre_Label() As String
        Get
            Dim ReturnStr As String = ""
            ' A label defined in user settings wins. Otherwise Language.GetLanguageString is asked
            ' with the key and its default text.
            If UserGetLabelDsc("ExamBoardCentre", ReturnStr) = False Then
                ReturnStr = Language.GetLanguageString("ExamBoardCentre", "Exam Board Centre")
            End If
            Return ReturnStr
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentre_Visible() As Boolean
        Get
            Dim visSetting = UserCodeCheckVisibility("ExamBoardCentre")
            ' Hidden and unknown settings give False; Visible and VisiblewhenValues give True,
            ' since this field has no value test.
            Select Case visSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisiblewhenValues : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoardCentreDsc() As String Implements ILKExamBoardCentreViewModel.ExamBoardCentreDsc
        Get
            ' The placeholder text keeps designers and the prefix filter working when there is no
            ' model.
            If Bootstrapper.isDesignMode = True OrElse LKExamBoardCentreModel Is Nothing Then Return "(ExamBoardCentreDsc Value)"
            Return LKExamBoardCentreModel.ExamBoardCentreDsc
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentreDsc_Label() As String
        Get
            Dim ReturnStr As String = ""
            If UserGetLabelDsc("ExamBoardCentreDsc", ReturnStr) = False Then
                ReturnStr = Language.GetLanguageString("ExamBoardCentreDsc", "Exam Board Centre")
            End If
            Return ReturnStr
        End Get
    End Property

    Public ReadOnly Property ExamBoardCentreDsc_Visible() As Boolean
        Get
            Dim visSetting = UserCodeCheckVisibility("ExamBoardCentreDsc")
            Select Case visSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Unlike the other fields, VisiblewhenValues here hides the field when the
                ' description is an empty string.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisiblewhenValues : If ExamBoardCentreDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Exam Board"
    Public ReadOnly Property ExamBoard() As System.Guid Implements ILKExamBoardCentreViewModel.ExamBoard
        Get
            If Bootstrapper.isDesignMode = True OrElse LKExamBoardCentreModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKExamBoardCentreModel.ExamBoard
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Label() As String
        Get
            Dim ReturnStr As String = ""
            If UserGetLabelDsc("ExamBoard", ReturnStr) = False Then
                ReturnStr = Language.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return ReturnStr
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible() As Boolean
        Get
            Dim visSetting = UserCodeCheckVisibility("ExamBoard")
            Select Case visSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisiblewhenValues : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
    
    Public Overrides ReadOnly Property Archive() As Boolean 
        Get
            ' Without a model the item counts as not archived, so it passes the archive filters
            ' and the default selection.
            If Bootstrapper.isDesignMode = True OrElse LKExamBoardCentreModel Is Nothing Then Return False
            Return LKExamBoardCentreModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim ReturnStr As String = ""
            If UserGetLabelDsc("Archive", ReturnStr) = False Then
                ReturnStr = Language.GetLanguageString("Archive", "Archive")
            End If
            Return ReturnStr
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Dim visSetting = UserCodeCheckVisibility("Archive")
            Select Case visSetting
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisiblewhenValues : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An abbreviation from GetAbbrv wins; otherwise one is derived from DisplayName, which
            ' may itself fall back to the description.
            Dim Abbrv As String = GetAbbrv()
            If Abbrv = "" Then Abbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Display As String = GetDisplayName()
            ' When GetDisplayName gives nothing, the description is shown, or its placeholder in
            ' design mode.
            If Display = "" Then Display = ExamBoardCentreDsc
            Return Display
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fetches one item by ID without the master option and replaces the wrapped model only on
    ''' success. A failed reply is converted and returned, while success returns a new, separate
    ''' ServerReplyContext rather than the proxy's reply.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim LKProxy As New ExamBoardCentreProxy
        Dim sRC = Await LKProxy.ExamBoardCentreLookupItemAsync(ID, False)
        If sRC.Success = False Then Return sRC.ToServerReplyContext
        LKExamBoardCentreModel = sRC.Model
        Return New ServerReplyContext
    End Function

End Class
