' Supplies a learning-method lookup list and its item view models for binding.
' LoadLookupItemsAsync asks LearningMethodProxy for the models, wraps each one in an
' LKLearningMethodViewModel that points back to this collection, and replaces VMLK. VMFilteredLK
' then narrows VMLK by the text filter and the archive setting, and caps the result at
' XperiosViewModel.LookupTakeNo. Until a load has assigned VMLK, the filtered list is Nothing.
' Each item reads its values from its model, falls back to placeholders in design mode, and
' resolves its labels and visibility from user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKLearningMethodViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLearningMethodViewModel)
        Get
            ' The test matches the shape of a hyphenated GUID string, which is 36 characters with
            ' a hyphen at index 8. That branch does a case-insensitive prefix match on the
            ' description with no archive check and no Take limit, and it yields Nothing when VMLK
            ' is Nothing.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK?.Where(Function(x) x.LearningMethodDsc.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If
                    ' When the inherited GetFilteredLKList returns a sequence, it replaces the
                    ' description prefix match, and only the archive rule and the Take cap are
                    ' applied to it.
                    Dim fltResults As IEnumerable(Of LKLearningMethodViewModel) = GetFilteredLKList()
                    If fltResults IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            ' Take caps how many entries reach the lookup. For example, with
                            ' LookupTakeNo = 20 and 50 matches, only the first 20 are returned.
                            Return fltResults.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return fltResults.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.LearningMethodDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.LearningMethodDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception raised while the filter is built makes the property return
                    ' Nothing instead of passing the exception up to the caller.
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKLearningMethodViewModel)

    Public Property VMLK() As ObservableCollection(Of LKLearningMethodViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal Value As ObservableCollection(Of LKLearningMethodViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced list
            ' stops calling ListChanged. The new list gets the handler only when it is not
            ' Nothing.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' Only the first item with a matching ID is told to refresh. When VMLK is Nothing or no ID
        ' matches, nothing happens.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerReplyContext)
        Dim strResult As ServerReplyContext

        ' Both outcomes assign a fresh collection, so a failed lookup leaves an empty list rather
        ' than Nothing or stale items.
        Dim lrList = Await (New LearningMethodProxy).LearningMethodLookupAsync(Predicate)
        If Not lrList.Success Then
            VMLK = New ObservableCollection(Of LKLearningMethodViewModel)
        Else
            VMLK = New ObservableCollection(Of LKLearningMethodViewModel)
            For Each itm In lrList.ModelList
                ' Each item gets ParentCollection = Me, which links it back to this collection.
                VMLK.Add(New LKLearningMethodViewModel With {.LKLearningMethodModel = itm, .ParentCollection = Me})
            Next
        End If

        ' -1 asks for the entry whose ID is CurrentLKModel.ID to be reselected in the freshly loaded
        ' list.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' Raised after loading and any reselection, so bindings read VMFilteredLK again from the
        ' new VMLK.
        RaisePropertyChanged("VMFilteredLK")
        ' The caller receives the proxy's reply in both cases and can check its Success flag
        ' itself.
        strResult = lrList
        Return strResult
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Threading.Tasks.Task
        If Index = -1 Then
            ' If(..., False) turns a Nothing comparison into False when CurrentLKModel is Nothing.
            ' Nothing then matches, and FirstOrDefault passes Nothing to
            ' SetCurrentLKViewModelAsync.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class

''' <summary>
''' Wraps one LKLearningMethodModel. When the app is in design mode or no model is set, ID,
''' LearningMethodDsc and Archive return fixed placeholder values.
''' </summary>
Public Class LKLearningMethodViewModel
    Inherits LKBaseViewModel
    Implements ILKLearningMethodViewModel

    Public Property LKLearningMethodModel As LKLearningMethodModel Implements ILKLearningMethodViewModel.LKLearningMethodModel
        Get
            ' The model is kept in the inherited LKBaseModel, so the base class and this typed
            ' property share one instance.
            Return LKBaseModel
        End Get
        Set(Value As LKLearningMethodModel)
            LKBaseModel = Value
            RaisePropertyChanged("LKLearningMethodModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKLearningMethodModel Is Nothing Then
                ID = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ID = LKLearningMethodModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property LearningMethod_Label As String
        Get
            Dim result = ""
            ' If UserGetLabelDsc returns False, the label comes from XperiosLanguage, with
            ' "Learning Method" as its default text.
            Dim sttResult = UserGetLabelDsc("LearningMethod", result)
            If sttResult = False Then
                result = XperiosLanguage.GetLanguageString("LearningMethod", "Learning Method")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LearningMethod_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False.
            Select Case UserCodeCheckVisibility("LearningMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    LearningMethod_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    LearningMethod_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    LearningMethod_Visible = True
                Case Else
                    LearningMethod_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc As String Implements ILKLearningMethodViewModel.LearningMethodDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKLearningMethodModel Is Nothing Then
                LearningMethodDsc = "(LearningMethodDsc Value)"
            Else
                LearningMethodDsc = LKLearningMethodModel.LearningMethodDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc_Label As String
        Get
            Dim result = ""
            Dim sttResult = UserGetLabelDsc("LearningMethodDsc", result)
            If sttResult = False Then
                result = XperiosLanguage.GetLanguageString("LearningMethodDsc", "Learning Method")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property LearningMethodDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningMethodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    LearningMethodDsc_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    LearningMethodDsc_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, visibility follows the data. For example, a
                    ' description of "" hides the field and "Online" shows it.
                    If LearningMethodDsc = "" Then
                        LearningMethodDsc_Visible = False
                    Else
                        LearningMethodDsc_Visible = True
                    End If
                Case Else
                    LearningMethodDsc_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKLearningMethodModel Is Nothing Then
                Archive = False
            Else
                ' This flag decides whether VMFilteredLK drops the item when IncludeArchive is
                ' off.
                Archive = LKLearningMethodModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim result = ""
            Dim sttResult = UserGetLabelDsc("Archive", result)
            If sttResult = False Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Archive_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Archive_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Archive_Visible = True
                Case Else
                    Archive_Visible = False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            DisplayName = GetDisplayName()
            ' When GetDisplayName returns an empty string, the description is shown instead.
            If DisplayName = "" Then DisplayName = LearningMethodDsc
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        ' The server is asked only when no model is loaded yet. An item that already has its model
        ' returns a new ServerReplyContext without any call.
        If LKLearningMethodModel Is Nothing Then
            Dim lrResultX = Await (New LearningMethodProxy).LearningMethodLookupItemAsync(ID)
            If Not lrResultX.Success Then
                ' On failure the model stays Nothing, so a later call tries the lookup again.
                Return lrResultX.ToServerReplyContext
            Else
                LKLearningMethodModel = lrResultX.Model
            End If
        End If
        Return New ServerReplyContext
    End Function
End Class
