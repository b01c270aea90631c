Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class ExamBoardSubjectViewModel
  Inherits ListModifyItemBaseViewModel

  Private m_ParentCollection As ExamBoardSubjectViewModelCollection

  Public Property ParentCollection As ExamBoardSubjectViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(value As ExamBoardSubjectViewModelCollection)
      If ChangePropertyValue(m_ParentCollection, value, "") Then
        RaisePropertyChanged(NameOf(ParentCollection))
        ParentListCollection = value
      End If
    End Set
  End Property

  Public Overloads Property ItemModel As ExamBoardSubjectModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As ExamBoardSubjectModel)
      MyBase.ItemModelBase = value
    End Set
  End Property


#Region "Properties"
  ' <property>
  <VSEditor("tblExamBoardSubject", "ExamBoardSubject")>
  Public Property ExamBoardSubject As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.ExamBoardSubject
      Return Nothing
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.ExamBoardSubject
      If ChangePropertyValue(ItemModel.ExamBoardSubject, value, NameOf(ExamBoardSubject)) Then RaisePropertyChanged(NameOf(ExamBoardSubject))
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(ExamBoardSubject), oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamBoardSubject_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(ExamBoardSubject), result) Then
        result = EnsembleViewModel.GetTextString("ExamBoardSubject", "Exam Board Subject")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ExamBoardSubject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamBoardSubject))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamBoardSubject_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip(NameOf(ExamBoardSubject))
      If result = "" Then result = "Enter ExamBoardSubject"
      Return result
    End Get
  End Property

  ' <property>
  <VSEditor("tblExamBoardSubject", "ExamBoard")>
  Public Property ExamBoard As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.ExamBoard
      Return Nothing
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.ExamBoard
      If ChangePropertyValue(ItemModel.ExamBoard, value, NameOf(ExamBoard)) Then RaisePropertyChanged(NameOf(ExamBoard))
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(ExamBoard), oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamBoard_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(ExamBoard), result) Then
        result = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamBoard))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip(NameOf(ExamBoard))
      If result = "" Then result = "Enter ExamBoard"
      Return result
    End Get
  End Property

  ' <property>
  <VSEditor("tblExamBoardSubject", "Subject")>
  Public Property Subject As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.Subject
      Return Nothing
    End Get
    Set(value As Guid)
      Dim oldValue As Guid = ItemModel.Subject
      If ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject)) Then RaisePropertyChanged(NameOf(Subject))
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(Subject), oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Subject_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Subject), result) Then
        result = EnsembleViewModel.GetTextString("Subject", "Subject")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Subject))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip(NameOf(Subject))
      If result = "" Then result = "Enter Subject"
      Return result
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300
    End Get
  End Property
#End Region

#Region "Parent Object references"
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region

  Public Sub New(ParentCollection As ExamBoardSubjectViewModelCollection, Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Attached = Attach
    If Attach Then Me.ParentCollection.vmList.Add(Me)
    ViewModelInitialisation()
  End Sub

  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "ExamBoardSubjects"
    If Bootstrapper.isDesignMode Then Exit Sub
    DefineMenuToolBar()
  End Sub


  Protected Overrides Sub LoadLinkedTables()
  End Sub

#Region "Linked Records"

  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardLK
      Return m_ExamBoardLK
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      If ChangePropertyValue(m_ExamBoardLK, value, "") Then RaisePropertyChanged(NameOf(ExamBoard))
    End Set
  End Property

  Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      Dim enumerable As IEnumerable(Of LKExamBoardViewModel) = GetAvailableLK(Of LKExamBoardViewModel)()
      If enumerable IsNot Nothing Then Return enumerable.ToList
      If ExamBoardLK Is Nothing Then Return Nothing
      Return (From x In ExamBoardLK Where x.Archive = False).ToList
    End Get
  End Property

  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.SubjectLK
      Return m_SubjectLK
    End Get
    Set(value As List(Of LKSubjectViewModel))
      If ChangePropertyValue(m_SubjectLK, value, "") Then RaisePropertyChanged(NameOf(Subject))
    End Set
  End Property

  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      Dim enumerable As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()
      If enumerable IsNot Nothing Then Return enumerable.ToList
      If SubjectLK Is Nothing Then Return Nothing
      Return (From x In SubjectLK Where x.Archive = False).ToList
    End Get
  End Property

  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
  Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Get
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType = GetType(ExamBoardViewModel) Then Return DirectCast(ParentCollection.ParentRecordCardViewModel, ExamBoardViewModel).LKExamBoardViewModel
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardLK Is Nothing Then Return Nothing
      If ParentCollection Is Nothing AndAlso ExamBoardLK Is Nothing Then Return Nothing
      If (m_ExamBoard_ExamBoardLK Is Nothing) OrElse (m_ExamBoard_ExamBoardLK.ID <> ExamBoard) Then
        If ParentCollection IsNot Nothing Then
          For Each item In ParentCollection.ExamBoardLK
            If item.ID = ExamBoard Then
              m_ExamBoard_ExamBoardLK = item
              Exit For
            End If
          Next
        Else
          For Each item In ExamBoardLK
            If item.ID = ExamBoard Then
              m_ExamBoard_ExamBoardLK = item
              Exit For
            End If
          Next
        End If
      End If
      Return m_ExamBoard_ExamBoardLK
    End Get
    Set(value As LKExamBoardViewModel)
      m_ExamBoard_ExamBoardLK = value
      If (m_ExamBoard_ExamBoardLK IsNot Nothing) AndAlso ExamBoard <> m_ExamBoard_ExamBoardLK.ID Then
        ExamBoard = m_ExamBoard_ExamBoardLK.ID
        If Attached Then ParentCollection.Modified = True Else Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property ExamBoard_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim target As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If target Is Nothing Then Return Nothing
      Return target.DisplayName
    End Get
  End Property

  '  [Field]
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
  Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ExamBoardName Value)"
      Dim target As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If target Is Nothing Then Return Nothing
      Return target.ExamBoardName
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(ExamBoard_ExamBoardName), result) Then
        result = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamBoard_ExamBoardName))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then
            If ExamBoard_ExamBoardName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' [Flag]
  <VSEditor("tblExamBoard", "Archive")>
  Public ReadOnly Property ExamBoard_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim target As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If target Is Nothing Then Return False
      Return target.Archive
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(ExamBoard_Archive), result) Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(ExamBoard_Archive))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Private m_Subject_SubjectLK As LKSubjectViewModel
  Public Property Subject_SubjectLK As LKSubjectViewModel
    Get
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType = GetType(SubjectViewModel) Then Return DirectCast(ParentCollection.ParentRecordCardViewModel, SubjectViewModel).LKSubjectViewModel
      If ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then Return Nothing
      If ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then Return Nothing
      If (m_Subject_SubjectLK Is Nothing) OrElse (m_Subject_SubjectLK.ID <> Subject) Then
        If ParentCollection IsNot Nothing Then
          For Each item In ParentCollection.SubjectLK
            If item.ID = Subject Then
              m_Subject_SubjectLK = item
              Exit For
            End If
          Next
        Else
          For Each item In SubjectLK
            If item.ID = Subject Then
              m_Subject_SubjectLK = item
              Exit For
            End If
          Next
        End If
      End If
      Return m_Subject_SubjectLK
    End Get
    Set(value As LKSubjectViewModel)
      m_Subject_SubjectLK = value
      If (m_Subject_SubjectLK IsNot Nothing) AndAlso Subject <> m_Subject_SubjectLK.ID Then
        Subject = m_Subject_SubjectLK.ID
        If Attached Then ParentCollection.Modified = True Else Modified = True
      End If
    End Set
  End Property

  Public ReadOnly Property Subject_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim target As LKSubjectViewModel = Subject_SubjectLK
      If target Is Nothing Then Return Nothing
      Return target.DisplayName
    End Get
  End Property

  '  [Field]
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public ReadOnly Property Subject_SubjectDsc As String
    Get
      If Bootstrapper.isDesignMode Then Return "(SubjectDsc Value)"
      Dim target As LKSubjectViewModel = Subject_SubjectLK
      If target Is Nothing Then Return Nothing
      Return target.SubjectDsc
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Subject_SubjectDsc), result) Then
        result = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Subject_SubjectDsc))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then
            If Subject_SubjectDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  '  [FieldReference]
  <VSEditor("tblSubject", "SubjectImage")>
  Public ReadOnly Property Subject_SubjectImage As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim target As LKSubjectViewModel = Subject_SubjectLK
      If target Is Nothing Then Return Nothing
      Return target.SubjectImage
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectImage_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Subject_SubjectImage), result) Then
        result = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Subject_SubjectImage_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Subject_SubjectImage))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then
            If Subject_SubjectImage.HasValue = False Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ' [Flag]
  <VSEditor("tblSubject", "Archive")>
  Public ReadOnly Property Subject_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim target As LKSubjectViewModel = Subject_SubjectLK
      If target Is Nothing Then Return False
      Return target.Archive
    End Get
  End Property

  Public ReadOnly Property Subject_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc(NameOf(Subject_Archive), result) Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Subject_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Subject_Archive))
        Case CheckVisibilityEnum.Hide : Return False
        Case CheckVisibilityEnum.Show : Return True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = ViewModeEnum.Amend Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

  Public Shared ReadOnly Property ExamBoardSubjectViewModel_DesignMode As ExamBoardSubjectViewModel
    Get
      Dim result As New ExamBoardSubjectViewModel(New ExamBoardSubjectViewModelCollection, True)
      Dim itm As New ExamBoardSubjectModel
      result.ItemModelBase = itm
      Return result
    End Get
  End Property

#Region "CRUD"

  Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    If Not UpdateRequired() Then Return New ServerReplyContext
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookups()
    End If

    BeforeGetItem()

    Dim proxy As New ExamBoardSubjectProxy
    Dim response As ServerModelReplyContext(Of ExamBoardSubjectModel) = Await proxy.GetExamBoardSubjectAsync(Me.ID, False)
    If response.Success Then
      If response.Model Is Nothing Then
        response.ResultInformation = ""
        response.Success = False
        response.ErrorContext = New ErrorContext($"ExamBoardSubject with ID {Me.ID} not found", "", "")
        Return response.ToServerReplyContext
      End If
      Me.ItemModel = response.Model
      LoadLinkedTables()
      AfterGetItem()
      RaisePropertyChanged("")
      Modified = False
    End If
    Return response.ToServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    Dim result As ServerReplyContext = OKToSave()
    If result.Success Then result = Await BeforeUpdateUserCode()
    If result.Success Then
      Dim proxy As New ExamBoardSubjectProxy
      result = Await proxy.UpdateExamBoardSubjectAsync(ItemModel, False)
    End If
    If result.Success Then result = Await AfterUpdateUserCode()
    If result.Success Then Modified = False
    Return result
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If LookupsLoaded Then Return True
    LookupsLoaded = True

    Dim ExamBoardLKReply As Tortenix.Models.ServerLKModelListReplyContext(Of LKExamBoardModel)
    Dim ExamBoardLKProxy As New ExamBoardProxy
    ExamBoardLKReply = Await ExamBoardLKProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)
    Dim ExamBoardVMList As New List(Of LKExamBoardViewModel)
    If ExamBoardLKReply.Success Then
      For Each LKex As LKExamBoardModel In ExamBoardLKReply.ModelList
        Dim ExamBoardVM As New LKExamBoardViewModel()
        ExamBoardVM.LKExamBoardModel = LKex
        ExamBoardVMList.Add(ExamBoardVM)
      Next
      ExamBoardLK = ExamBoardVMList
    Else
      ExamBoardLK = New List(Of LKExamBoardViewModel)
    End If
    RaisePropertyChanged(NameOf(AvailableExamBoardLK))
    RaisePropertyChanged(NameOf(ExamBoard_DisplayName))
    RaisePropertyChanged(NameOf(ExamBoard_DisplayName))

    Dim SubjectLKReply As Tortenix.Models.ServerLKModelListReplyContext(Of LKSubjectModel)
    Dim SubjectLKProxy As New SubjectProxy
    SubjectLKReply = Await SubjectLKProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
    Dim SubjectVMList As New List(Of LKSubjectViewModel)
    If SubjectLKReply.Success Then
      For Each LKex As LKSubjectModel In SubjectLKReply.ModelList
        Dim SubjectVM As New LKSubjectViewModel()
        SubjectVM.LKSubjectModel = LKex
        SubjectVMList.Add(SubjectVM)
      Next
      SubjectLK = SubjectVMList
    Else
      SubjectLK = New List(Of LKSubjectViewModel)
    End If
    RaisePropertyChanged(NameOf(AvailableSubjectLK))
    RaisePropertyChanged(NameOf(Subject_DisplayName))
    RaisePropertyChanged(NameOf(Subject_DisplayName))

    Return True
  End Function

#End Region

#Region "Partial Procedures"

#End Region

End Class
