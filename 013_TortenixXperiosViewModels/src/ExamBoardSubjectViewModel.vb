Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamBoardSubjectViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' Gets the parent ViewModelCollection containing a list of ViewModels
  ''' </summary>
  ''' <value>A reference to the parent ViewModelCollection.</value>
  ''' <returns>The parent ViewModelCollection.</returns>
  ''' <remarks></remarks>
  Public Shadows ReadOnly Property ParentCollection As ExamBoardSubjectViewModelCollection
    Get
      ' The base list collection is returned as this typed collection.
      Return Me.ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' Gets or sets the model for the ViewModel.
  ''' This property should be modified only by the ViewModelCollection. The ViewModel should not require to arrange 
  ''' persistent data on its own. This is accomplished by the parent ViewModelCollection.
  ''' </summary>
  ''' <value>A types model object that holds the persitent data for the ViewModel.</value>
  ''' <returns>The models object.</returns>
  Public Shadows Property ItemModel As ExamBoardSubjectModel
    Get
      Return Me.ItemModelBase
    End Get
    Set(value As ExamBoardSubjectModel)
      ' Writes through to ItemModelBase, so the base class and this typed view always refer to the
      ' same model.
      Me.ItemModelBase = value
    End Set
  End Property


#Region "Begin Exam Board Subject fields for standard editor generation"    'Do not modify this line so it can be picked up by generator

  ''' <summary> 
  ''' Gets or sets the ExamBoard contact id value.
  ''' </summary>
  <VSEditor("tblExamBoardSubject", "ExamBoard")>
  Public Property ExamBoard As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ExamBoard
      Else
        ' With no model loaded, the key is read from the lookup row instead.
        If LKExamBoardSubjectViewModel IsNot Nothing Then
          Return LKExamBoardSubjectViewModel.GetValue(Of Guid)("ExamBoard")
        End If
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim oldvalue As Guid = ItemModel.ExamBoard
        ' Change notification fires only when ChangePropertyValue reports a new value. The
        ' modified flags below are set on every assignment, even one that repeats the current
        ' value. Nothing happens when no model is loaded.
        If ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") Then
          RaisePropertyChanged("ExamBoard")
          ' Also notifies the bound lookup row so the displayed exam board details follow the new
          ' key.
          RaisePropertyChanged("ExamBoard_ExamBoardLK")
        End If
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only for an attached item, so a detached edit does not
        ' mark the list as changed.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        ' The old value is read before the change so it can be passed here.
        PropertyModified("ExamBoard", oldvalue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets the informational label text for the ExamBoard contact property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the ExamBoard property.</returns>
  Public ReadOnly Property ExamBoard_Label As String
    Get
      Dim dsc As String = ""
      ' A user-defined label wins. Otherwise the language string for the key is used, with the
      ' English text as its fallback.
      If Not UserGetLabelDsc("ExamBoard", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the ExamBoard contact property user visibility setting which applies to selected Exam Board.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property ExamBoard_Visible As Boolean
    Get
      ' A user Hide or Show setting takes precedence. With no setting the field always shows, and
      ' any other enumeration value hides it.
      Select Case UserCodeCheckVisibility("ExamBoard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary> 
  ''' Gets the ExamBoard contact help informational text.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns help informational text string for a property.</returns>
  Public ReadOnly Property ExamBoard_ToolTip() As String
    Get
      Dim retStr As String = Me.UserDefinedToolTip("ExamBoard")
      ' Only a non-empty user tooltip replaces the language default.
      If retStr = "" Then
        retStr = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
      End If
      Return retStr
    End Get
  End Property


  ''' <summary> 
  ''' Gets or sets the ExamBoardSubject id value.
  ''' </summary>
  <VSEditor("tblExamBoardSubject", "ExamBoardSubject")>
  Public Property ExamBoardSubject As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ExamBoardSubject
      Else
        If LKExamBoardSubjectViewModel IsNot Nothing Then
          ' The lookup row stores this key under "ID", not under the property name.
          Return LKExamBoardSubjectViewModel.GetValue(Of Guid)("ID")
        End If
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim oldvalue As Guid = ItemModel.ExamBoardSubject
        If ChangePropertyValue(ItemModel.ExamBoardSubject, value, "ExamBoardSubject") Then
          RaisePropertyChanged("ExamBoardSubject")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ExamBoardSubject", oldvalue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets the informational label text for the ExamBoardSubject id property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the ExamBoardSubject property.</returns>
  Public ReadOnly Property ExamBoardSubject_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("ExamBoardSubject", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("ExamBoardSubject", "Exam Board Subject")
      End If
      Return dsc
    End Get
  End Property


  ''' <summary>
  ''' Gets the ExamBoardSubject id property user visibility setting.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property ExamBoardSubject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardSubject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary> 
  ''' Gets the ExamBoardSubject id help informational text.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns help informational text string for a property.</returns>
  Public ReadOnly Property ExamBoardSubject_ToolTip() As String
    Get
      Dim retStr As String = Me.UserDefinedToolTip("ExamBoardSubject")
      If retStr = "" Then
        retStr = XperiosLanguage.GetLanguageString("ExamBoardSubject_ToolTip", "Enter Exam Board Subject")
      End If
      Return retStr
    End Get
  End Property

  ''' <summary> 
  ''' Gets or sets the Subject id value.
  ''' </summary>
  <VSEditor("tblExamBoardSubject", "Subject")>
  Public Property Subject As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.Subject
      Else
        If LKExamBoardSubjectViewModel IsNot Nothing Then
          Return LKExamBoardSubjectViewModel.GetValue(Of Guid)("Subject")
        End If
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim oldvalue As Guid = ItemModel.Subject
        If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
          RaisePropertyChanged("Subject")
          ' Also notifies the bound lookup row so the displayed subject details follow the new
          ' key.
          RaisePropertyChanged("Subject_SubjectLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Subject", oldvalue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets the informational label text for the Subject id property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the Subject property.</returns>
  Public ReadOnly Property Subject_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("Subject", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return dsc
    End Get
  End Property


  ''' <summary>
  ''' Gets the Subject id property user visibility setting.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary> 
  ''' Gets the Subject id help informational text.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns help informational text string for a property.</returns>
  Public ReadOnly Property Subject_ToolTip() As String
    Get
      Dim retStr As String = Me.UserDefinedToolTip("Subject")
      If retStr = "" Then
        retStr = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
      End If
      Return retStr
    End Get
  End Property


#End Region    'Do not modify this line so it can be picked up by generator

  ''' <summary>
  ''' Gets the view model as a NamedViewModel associated with the base view model.
  ''' </summary>
  ''' <value>The named view model.</value>
  ''' <returns>The named view model object.</returns>
  Public ReadOnly Property LKExamBoardSubjectViewModel As LKExamBoardSubjectViewModel
    Get
      ' LKViewModel must hold an LKExamBoardSubjectViewModel or Nothing. Any other type makes
      ' DirectCast throw.
      Return DirectCast(LKViewModel, LKExamBoardSubjectViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Gets the root updatable ParentViewModel for this ViewModel (generally the root ParentViewModel when displayed in a window).
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The root Parent ViewModel.</returns>
  ''' <remarks>When a ViewModel is used to display complex child ViewModels (such as a Details ViewModel), the parent ViewModel
  ''' should describe the parent Window ViewModel (that includes this ViewModel) so that an item can be bound to this ViewModel.  
  ''' This can then can be used to inform the correct window it is being updated during binding (such as search parameter ViewModel collections).</remarks>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      ' A standalone item has no root to report.
      If Me.ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return Me.ParentCollection.RootViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Initialises a new instance of the ViewModel.
  ''' </summary>
  ''' <param name="ParentCollection">The containing collection of ViewModels.</param>
  ''' <param name="Attach">Indicates if the ViewModel is attached to a collection.</param>
  ''' <param name="ItemModel">The base model for the new ViewModel.</param>
  ''' <param name="LKViewModel">A collection of LK ViewModels.</param>
  ''' <remarks>
  ''' Generally: ViewModelCollections will be create the collection related to Lookup Model collections required in a lookup form with Lookup ComboBoxes. 
  ''' Automatically created ViewModels will generally not call the collection during initialisation.  However these can be managed by tailoring the code produced during generation in the partial classes.
  ''' </remarks>
  Public Sub New(ByVal ParentCollection As ExamBoardSubjectViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
    MyBase.New()
    Me.ParentListCollection = ParentCollection
    ' Null-conditional, so a Nothing collection leaves ParentViewModel unset instead of throwing
    ' here.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attach needs a non-null ParentCollection, because the item then adds itself to that
    ' collection's VmList.
    If Attach Then
      Me.ParentCollection.VmList.Add(Me)
    End If
    ItemTypeDsc = "ExamBoardSubjects"
    ' Called last so initialisation sees the parent, model, lookup row and attach state already
    ' assigned.
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Initialises a new instance of a ViewModel LookupViewModel (when the base ViewModel is generated).
  ''' </summary>
  ''' <remarks>Delegates can be used to alter the generation of the base ViewModel in the new partial code file.</remarks>
  Protected Overrides Sub InitLookupViewModel()
    ' Gives a new item an empty lookup row, so the key getters have a source before any model is
    ' loaded.
    Dim LookupViewModel = New LKExamBoardSubjectViewModel With {.LKExamBoardSubjectModel = New LKExamBoardSubjectModel}
    Me.LKViewModel = LookupViewModel
  End Sub

#Region "LKExamBoard Lookup fields for standard editor generation"  'Do not modify this line so it can be picked up by generator

  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
  ''' <summary> 
  ''' Gets or sets a LK collection as a list of LKExamBoardViewModel.
  ''' </summary>
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      ' An item inside a collection shares the collection's list. Assigning this property stores
      ' into the local field, which the getter returns only when there is no parent collection.
      If Me.ParentCollection IsNot Nothing Then
        Return Me.ParentCollection.ExamBoardLK
      Else
        Return m_ExamBoardLK
      End If
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      If ChangePropertyValue(m_ExamBoardLK, value, "") Then
        RaisePropertyChanged("ExamBoard")
      End If
    End Set
  End Property
  ''' <summary> 
  ''' Gets a list of LKExamBoardViewModel that are available to be selected from the available LK collection.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      ' A list from GetAvailableLK takes precedence. Otherwise the full list is filtered by
      ' FilterLookup for "ExamBoard", and Nothing is returned when no list exists.
      Dim ret = Me.GetAvailableLK(Of LKExamBoardViewModel)()
      If ret IsNot Nothing Then
        Return ret.ToList
      Else
        If (ExamBoardLK IsNot Nothing) Then
          Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property

#End Region     'Do not modify this line so it can be picked up by generator

#Region "LKSubject Lookup fields for standard editor generation"  'Do not modify this line so it can be picked up by generator

  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Private m_Subject_SubjectLK As LKSubjectViewModel
  ''' <summary> 
  ''' Gets or sets a LK collection as a list of LKSubjectViewModel.
  ''' </summary>
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If Me.ParentCollection IsNot Nothing Then
        Return Me.ParentCollection.SubjectLK
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      If ChangePropertyValue(m_SubjectLK, value, "") Then
        RaisePropertyChanged("Subject")
      End If
    End Set
  End Property
  ''' <summary> 
  ''' Gets a list of LKSubjectViewModel that are available to be selected from the available LK collection.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      ' Same order as AvailableExamBoardLK: GetAvailableLK first, then the filtered SubjectLK,
      ' then Nothing.
      Dim ret = Me.GetAvailableLK(Of LKSubjectViewModel)()
      If ret IsNot Nothing Then
        Return ret.ToList
      Else
        If (SubjectLK IsNot Nothing) Then
          Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property

#End Region     'Do not modify this line so it can be picked up by generator

#Region "Begin Exam Board fields for standard editor generation"  'Do not modify this line so it can be picked up by generator

  ''' <summary> 
  ''' Gets the ExamBoard LK ExamBoardName property value.
  ''' </summary>
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
  Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ExamBoardName Value)"
      End If

      Return ExamBoard_ExamBoardLK?.ExamBoardName

    End Get
  End Property


  ''' <summary>
  ''' Gets the informational label text for the LK ExamBoard ExamBoardName property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the LK ExamBoard ExamBoardName property.</returns>
  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim dsc As String = ""
      ' The user setting is keyed by the prefixed name, while the language key is the bare column
      ' name. Labels under the same language key, such as "Archive" for both exam board and
      ' subject, share one translation.
      If Not UserGetLabelDsc("ExamBoard_ExamBoardName", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the ExamBoard LK ExamBoardName property user visibility setting which applies to selected Exam Board Name.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              ' A name of Nothing also compares equal to "" here, so a detail view hides the field
              ' both when no exam board is selected and when its name is blank.
              If ExamBoard_ExamBoardName = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gets the informational label text for the LK ExamBoard Archive property.
  ''' </summary>
  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("ExamBoard_Archive", dsc) Then
        ' Shares the "Archive" language key with Subject_Archive_Label; only the user-label key
        ' differs.
        dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the ExamBoard LK Archive user visibility setting.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary> 
  ''' Gets the ExamBoard LK GradeCnt property value.
  ''' </summary>
  <VSEditor("", "GradeCnt")>
  Public ReadOnly Property ExamBoard_GradeCnt As Int32?
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If

      Return ExamBoard_ExamBoardLK?.GradeCnt

    End Get
  End Property


  ''' <summary>
  ''' Gets the informational label text for the LK ExamBoard GradeCnt property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the LK ExamBoard GradeCnt property.</returns>
  Public ReadOnly Property ExamBoard_GradeCnt_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("ExamBoard_GradeCnt", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the ExamBoard LK GradeCnt property user visibility setting which applies to a selection of Exam Board.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property ExamBoard_GradeCnt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_GradeCnt")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              ' When GradeCnt is Nothing the comparison yields Nothing, which If treats as False,
              ' so the field stays visible. Only an actual value of 0 hides it in a detail view.
              If ExamBoard_GradeCnt = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


#End Region      'Do not modify this line so it can be picked up by generator

#Region "Begin Subject fields for standard editor generation"  'Do not modify this line so it can be picked up by generator

  ''' <summary> 
  ''' Gets the Subject LK SubjectDsc property value.
  ''' </summary>
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public ReadOnly Property Subject_SubjectDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubjectDsc Value)"
      End If

      Return Subject_SubjectLK?.SubjectDsc

    End Get
  End Property


  ''' <summary>
  ''' Gets the informational label text for the LK Subject SubjectDsc property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the LK Subject SubjectDsc property.</returns>
  Public ReadOnly Property Subject_SubjectDsc_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("Subject_SubjectDsc", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the Subject LK SubjectDsc property user visibility setting which applies to selected Subject.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              ' Nothing compares equal to "" here, so an unselected subject hides this field in a
              ' detail view.
              If Subject_SubjectDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary> 
  ''' Gets the Subject LK ResourceGroup property value.
  ''' </summary>
  <VSEditor("tblSubject", "ResourceGroup")>
  Public ReadOnly Property Subject_ResourceGroup As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      Return Subject_SubjectLK?.ResourceGroup

    End Get
  End Property


  ''' <summary>
  ''' Gets the informational label text for the LK Subject ResourceGroup property.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>Returns the informational display name for the LK Subject ResourceGroup property.</returns>
  Public ReadOnly Property Subject_ResourceGroup_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("Subject_ResourceGroup", dsc) Then
        dsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the Subject LK ResourceGroup property user visibility setting which applies to a selection of Subject.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              ' In a detail view the field is hidden only when the selected subject has no
              ' resource group or no subject is selected.
              If Subject_ResourceGroup Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Gets the informational label text for the LK Subject Archive property.
  ''' </summary>
  Public ReadOnly Property Subject_Archive_Label As String
    Get
      Dim dsc As String = ""
      If Not UserGetLabelDsc("Subject_Archive", dsc) Then
        ' Shares the "Archive" language key with ExamBoard_Archive_Label; only the user-label key
        ' differs.
        dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return dsc
    End Get
  End Property

  ''' <summary>
  ''' Gets the Subject LK Archive user visibility setting.
  ''' </summary>
  ''' <value>No value is set.</value>
  ''' <returns>The usercode visibility enumeration value.</returns>
  Public ReadOnly Property Subject_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.DetailView
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region      'Do not modify this line so it can be picked up by generator

  ''' <summary>
  ''' Skips the server round trip when a model is already held, so repeated calls do not reload or
  ''' overwrite pending edits; the reply is then a fresh ServerReplyContext rather than one from the
  ''' proxy.
  ''' </summary>
  Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If Me.ItemModel IsNot Nothing Then
      Return New ServerReplyContext
    Else
      Return Await GetItemAsync()
    End If
  End Function

  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Fetches by the current ExamBoardSubject key, which comes from the model if loaded, otherwise
    ' from the lookup row.
    Return Await GetItemAsync(Me.ExamBoardSubject, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Flow: update check, lookups if standalone, BeforeGetItem hook, fetch by key, then linked
  ''' tables and the AfterGetItem hook. Only a successful fetch that returns a model replaces
  ''' ItemModel.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Get set of base ExamBoardSubjectModel based on ID primary key
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required the current model is kept and a fresh ServerReplyContext is
    ' returned without calling the proxy.
    If Not Await UpdateRequiredAsync() Then
      Return New ServerReplyContext
    End If

    ' An item inside a collection reads its pick lists from that collection (see ExamBoardLK and
    ' SubjectLK), so only a standalone item loads its own.
    If Me.ParentCollection Is Nothing Then
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If

    BeforeGetItem()

    Dim ProxyReply As ServerModelReplyContext(Of ExamBoardSubjectModel) = Await New ExamBoardSubjectProxy(Me.UseMaster, False).GetExamBoardSubjectModelAsync(ID)

    If ProxyReply.Success Then
      ' The proxy can report success with no model for an unknown key; this turns that case into a
      ' failed reply carrying a not-found error.
      If ProxyReply.Model Is Nothing Then
        '  No record with this unique identifier has been found.
        ProxyReply.ResultInformation = ""
        ProxyReply.Success = False
        ProxyReply.ErrorContext = New ErrorContext(String.Format("ExamBoardSubject with ID {0} not found", ID), "", "")
        Return ProxyReply.ToServerReplyContext
      Else
        Me.ItemModel = ProxyReply.Model
      End If

      'LoadLinkedTable for each child virtual 1:1
      Dim GetLinkedTablesReply As ServerReplyContext = Await Me.LoadLinkedTablesAsync()

      Dim AfterGetItemReply As ServerReplyContext = Await AfterGetItemAsync()

      ' Cleared last so the assignments made while loading are not counted as user edits.
      Me.Modified = False

    End If

    Return ProxyReply.ToServerReplyContext

  End Function

  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await System.Threading.Tasks.Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
  End Function

  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await System.Threading.Tasks.Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Saves the data to the database (asynchronously).
  ''' </summary>
  ''' <returns>The server reply with the status of the request.</returns>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    ' Each stage runs only if the one before succeeded, and the reply from the first failing stage
    ' is the one returned.
    Dim SavttReply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
    If SavttReply.Success Then
      '  Create a class to proxy for the save process
      Dim ExamBoardSubjectProxy As New ExamBoardSubjectProxy(Me.UseMaster, False)

      SavttReply = Await ExamBoardSubjectProxy.UpdateExamBoardSubjectModelAsync(Me.ItemModel)

      If SavttReply.Success Then
        SavttReply = Await Me.AfterUpdateUserCodeAsync()
        If SavttReply.Success Then
          ' Modified is cleared only after both the proxy update and the after-update hook
          ' succeed; a failure leaves the item marked as changed.
          Me.Modified = False
          ' Runs after the main save has succeeded; its outcome is not folded into the returned
          ' reply.
          Await Me.UpdateLKDataAsync(ExamBoardSubjectProxy)
        End If
      End If
    End If
    Return SavttReply
  End Function

  ''' <summary>
  ''' Updates the LK Data To Sync.
  ''' </summary>
  ''' <param name="ExamBoardSubjectProxy">The supplied ExamBoardSubjectProxy used for updates.</param>
  ''' <remarks>
  ''' When the ViewModel with an associated "LKTable" has been changed (or a UserCode record matching a specified condition)
  ''' this function should be used to automatically sync that data into an associated LK table.  
  ''' </remarks>
  Public Async Function UpdateLKDataAsync(ByVal ExamBoardSubjectProxy As ExamBoardSubjectProxy) As Task
    ' Expects ItemModel to be set. Added or modified items push a copy of the three key fields to
    ' the sync store, deleted items are removed from it by their ExamBoardSubject key, and an
    ' unchanged item sends nothing.
    If Me.ItemModel.WasAddedOrModified Then
      Dim newExamBoardSubjectModel As New ExamBoardSubjectModel With {
        .ExamBoardSubject = Me.ExamBoardSubject,
        .ExamBoard = Me.ExamBoard,
        .Subject = Me.Subject
      }
      Await ExamBoardSubjectProxy.UpdateExamBoardSubjectToSyncAsync(True, newExamBoardSubjectModel)
    ElseIf Me.ItemModel.WasDeleted Then
      Await ExamBoardSubjectProxy.DeleteExamBoardSubjectToSyncAsync(True, Me.ExamBoardSubject)
    End If

  End Function

  ''' <summary>
  ''' Loads lookups associated with this ViewModel.
  ''' </summary>
  ''' <returns>Success or failure of the load process.</returns>
  ''' <remarks>Generally calls a ViewModelCollection for parent lookup ViewModels. 
  ''' If the Parent is a complex ViewModel type, the LKValues or Combos will generally need to be set manually.
  ''' If the Parent ViewModel is a Collection then it may be sufficient to call the ViewModelBase implementation.</remarks>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If LookupsLoaded Then
      Return True
    Else
      ' Set before the fetches, so later calls return at once without fetching again.
      LookupsLoaded = True
      ' ConfigureAwait(False) lets the code after this await resume off the calling context.
      Dim ExamBoardViewModelLookupReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy(Me.UseMaster, False).ExamBoardLookupAsync("").ConfigureAwait(False)
      Dim ExamBoardLKVMCollection As New List(Of LKExamBoardViewModel)
      If ExamBoardViewModelLookupReply.Success Then
        For Each ExamBoardLKModel As LKExamBoardModel In ExamBoardViewModelLookupReply.ModelList
          ExamBoardLKVMCollection.Add(New LKExamBoardViewModel With {.LKExamBoardModel = ExamBoardLKModel})
        Next
        Me.ExamBoardLK = ExamBoardLKVMCollection
      Else
        ' A failed fetch leaves an empty list rather than Nothing, so AvailableExamBoardLK filters
        ' an empty list instead of returning Nothing.
        Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
      End If
      Me.RaisePropertyChanged("AvailableExamBoardLK")

      Me.RaisePropertyChanged("ExamBoard_DisplayName")


      Dim SubjectViewModelLookupReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(Me.UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
      Dim SubjectLKVMCollection As New List(Of LKSubjectViewModel)
      If SubjectViewModelLookupReply.Success Then
        For Each SubjectLKModel As LKSubjectModel In SubjectViewModelLookupReply.ModelList
          SubjectLKVMCollection.Add(New LKSubjectViewModel With {.LKSubjectModel = SubjectLKModel})
        Next
        Me.SubjectLK = SubjectLKVMCollection
      Else
        ' As for exam boards, a failed fetch gives an empty list, not Nothing.
        Me.SubjectLK = New List(Of LKSubjectViewModel)
      End If
      Me.RaisePropertyChanged("AvailableSubjectLK")

      Me.RaisePropertyChanged("Subject_DisplayName")

    End If

    ' Runs on every call, including when the lists were already loaded.
    Await LoadLookupsCompletedAsync()

    Return True

  End Function

End Class
