' Holds the exam-board lookup list and its per-item view models. LoadLookupItemsAsync fetches
' models through ExamBoardProxy, wraps each one in an LKExamBoardViewModel linked back to the
' collection, and replaces VMLK. The UI reads VMFilteredLK, which is recomputed on every read from
' VMLK, the current LKFilter and the archive and take settings in XperiosViewModel. Each item
' exposes its model's fields together with per-user labels and visibility flags.
' EnsureItemLoadedAsync fills a single item on demand.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.VMInterfaces
Imports Tortenix.Xperios.Models


Public Class LKExamBoardViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"
    ''' <summary>
    ''' Computed on each read and not cached, so a change of LKFilter or VMLK only reaches bindings
    ''' when a change notification for VMFilteredLK is raised. Any exception while filtering yields
    ''' Nothing instead of propagating.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamBoardViewModel)

        Get

            ' A 36-character filter with a dash at index 8 has the shape of a Guid string. In that
            ' case only the name-prefix test is applied, with no archive filter and no
            ' LookupTakeNo limit.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ExamBoardName.ToLower.StartsWith(Me.LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing

                    ' A list from GetFilteredLKList takes precedence over the name-prefix match.
                    ' Only the archive filter and the take limit are added to it.
                    Dim qFilteredLK As IEnumerable(Of LKExamBoardViewModel) = GetFilteredLKList()
                    If qFilteredLK IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return qFilteredLK.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return qFilteredLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' The prefix match ignores case because both sides are lowered. For
                            ' example, filter "ab" keeps "AB Board" but not "Cab". An empty filter
                            ' keeps every item, up to LookupTakeNo.
                            Return VMLK.Where(Function(x) x.ExamBoardName.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.ExamBoardName.ToLower.StartsWith(Me.LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try

            End If

        End Get

    End Property

    Private m_vmLK As ObservableCollection(Of LKExamBoardViewModel)
    ''' <summary>
    ''' Replacing the collection moves the CollectionChanged subscription from the old instance to
    ''' the new one. This stops the old list from still calling ListChanged after it has been
    ''' swapped out.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKExamBoardViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKExamBoardViewModel))

            'Disconnect collection event handler
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            Me.m_vmLK = value

            'Connect collection event handler
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")

        End Set

    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Finds the item with the given ID and asks it to re-raise its lookup change. If no item
    ''' matches, nothing happens.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim TmpLK = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If TmpLK IsNot Nothing Then TmpLK.LookupChanged("")

    End Sub
#End Region

    ''' <summary>
    ''' Always replaces VMLK with a new collection. After a failed call the list is empty rather
    ''' than still holding earlier items. The reply is returned so the caller can inspect Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)

        'Load the collection
        Dim qData As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy().ExamBoardLookupAsync(Predicate)

        If qData.Success = False Then
            ' Assigning through the property, not the field, rewires the CollectionChanged handler
            ' and raises the VMLK notification.
            VMLK = New ObservableCollection(Of LKExamBoardViewModel)
        Else
            VMLK = New ObservableCollection(Of LKExamBoardViewModel)

            For Each cM In qData.ModelList
                ' Each item gets a ParentCollection back-reference to this collection.
                VMLK.Add(New LKExamBoardViewModel With {.LKExamBoardModel = cM, .ParentCollection = Me})
            Next

        End If

        ' Passing -1 selects the first filtered item whose ID differs from the current selection.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        'Force changed event
        RaisePropertyChanged("VMFilteredLK")

        Return qData

    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            ' For example, if the current item has the ID of the first filtered entry, the second
            ' entry is chosen. If nothing qualifies, Nothing is passed.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) CurrentLKModel Is Nothing OrElse x.ID <> CurrentLKModel.ID).FirstOrDefault)
        Else
            ' Index refers to a position in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class

Public Class LKExamBoardViewModel
    Inherits LKBaseViewModel
    Implements ILKExamBoardViewModel

#Region "Properties"

    ''' <summary>
    ''' The typed model is stored in the base class's LKBaseModel, so base logic and this property
    ''' always share one model.
    ''' </summary>
    Public Property LKExamBoardModel As LKExamBoardModel Implements ILKExamBoardViewModel.LKExamBoardModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKExamBoardModel)
            LKBaseModel = value
            RaisePropertyChanged("LKExamBoardModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is set, the ID is the empty Guid.
            If Bootstrapper.IsDesignMode OrElse LKExamBoardModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKExamBoardModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim S As String = ""
            ' A user-specific label fills S when UserGetLabelDsc returns True. Otherwise the
            ' language string is used, with the English text as its default.
            If UserGetLabelDsc("ExamBoard", S) = True Then
            Else
                S = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return S
        End Get
    End Property

    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get

            ' Hide gives False, and Show or Notspecified gives True. Any other result hides the
            ' field.
            Select Case UserCodeCheckVisibility("ExamBoard")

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

    Public ReadOnly Property ExamBoardName As String Implements ILKExamBoardViewModel.ExamBoardName
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamBoardModel Is Nothing Then
                Return "(ExamBoardName Value)"
            Else
                Return LKExamBoardModel.ExamBoardName
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("ExamBoardName", S) = True Then
            Else
                S = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return S
        End Get
    End Property

    Public ReadOnly Property ExamBoardName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ExamBoardName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When visibility is not specified, the name is shown only when it is
                    ' non-empty.
                    If ExamBoardName = "" Then Return False Else Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamBoardModel Is Nothing Then
                Return False
            Else
                Return LKExamBoardModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("Archive", S) = True Then
            Else
                S = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return S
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

    Public ReadOnly Property GradeCnt As Integer Implements ILKExamBoardViewModel.GradeCnt
        Get
            If Bootstrapper.IsDesignMode OrElse LKExamBoardModel Is Nothing Then
                ' Returns 1 in design mode or when no model is set. Otherwise it returns the value
                ' of the model's GradeCnt.
                Return 1
            Else
                Return LKExamBoardModel.GradeCnt.Value
            End If
        End Get
    End Property

    Public ReadOnly Property GradeCnt_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("GradeCnt", S) = True Then
            Else
                S = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
            End If
            Return S
        End Get
    End Property

    Public ReadOnly Property GradeCnt_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("GradeCnt")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When visibility is not specified, a count of 0 hides the field.
                    If GradeCnt = 0 Then Return False Else Return True

                Case Else
                    Return False

            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Falls back to ExamBoardName when GetDisplayName returns an empty string.
            Dim S As String = GetDisplayName()
            If S = "" Then Return ExamBoardName
            Return S
        End Get

    End Property

#End Region

    ''' <summary>
    ''' Fetches the model only when none is loaded. An item that already has a model returns at once
    ''' without a server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKExamBoardModel Is Nothing Then

            Dim qData As ServerLKModelReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy().ExamBoardLookupItemAsync(ID)

            If qData.Success = False Then
                ' On failure the server reply is converted and returned, and LKExamBoardModel
                ' stays Nothing.
                Return qData.ToServerReplyContext
            Else
                LKExamBoardModel = qData.Model
            End If

        End If

        ' Reached when the model was already present or has just been loaded. In both cases a new
        ' ServerReplyContext is returned.
        Return New ServerReplyContext

    End Function

End Class
