' Presents one ApplicationAuditionItemModel as a bindable row of
' ApplicationAuditionItemViewModelCollection. Every column gets a property plus _Label, _Visible
' and _ToolTip companions that user-code hooks may override. Column setters write through
' ChangePropertyValue and raise notifications for the names that depend on the column. They then
' flag the model, the row and, when attached, the parent collection as modified. Six optional keys
' are turned into lookup entries by the *LK properties, which read the parent collection's shared
' lists or, for a standalone item, its own m_ lists. GetItemAsync fetches the model through
' ApplicationAuditionItemProxy, and SaveDataAsync sends it back between the before and after
' update hooks.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Members used here without a declaration come from ListModifyItemBaseViewModel: ItemModelBase,
''' ParentListCollection, Attached, Modified, ViewMode, ChangePropertyValue and the User* hooks.
''' This class adds only the typed columns, their lookups, and the load and save calls built on
''' those inherited members.
''' </summary>
Public Class ApplicationAuditionItemViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Generated Stuff"

  ''' <summary>
  ''' Typed view of the inherited ParentListCollection, narrowed from the interface on return. It is
  ''' Nothing for an item built without a collection. That is why the lookup and parent members
  ''' below test it before use, while the column setters dereference it only when Attached is True.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As ApplicationAuditionItemViewModelCollection
    Get
      ' No copy or cache is kept, so a later change to ParentListCollection is seen on the next
      ' read.
      Return ParentListCollection
    End Get
  End Property
#Region "Supported Properties"

  ''' <summary>
  ''' Typed access to the inherited ItemModelBase. Assigning it swaps the model directly, with no
  ''' change notifications and no change to Modified. GetItemAsync assigns here and clears Modified
  ''' itself afterwards.
  ''' </summary>
  Public Shadows Property ItemModel() As ApplicationAuditionItemModel
    Get
      ' Returns whatever ItemModelBase holds, which may be Nothing until a model is supplied by
      ' the constructor or loaded by GetItemAsync.
      Return ItemModelBase
    End Get
    Set(ByVal value As ApplicationAuditionItemModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Row key of this item. GetItemAsync called without an ID reloads using the value read here.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ApplicationAuditionItem")>
  Public Property ApplicationAuditionItem As Guid
    Get
      ' In design mode the getter returns a fixed value without reading ItemModel, so the row can
      ' be rendered without any loaded data.
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      ' Reading a column never loads anything. With no model the getter falls back to the type's
      ' default instead of throwing.
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationAuditionItem
      Else
        ' Nothing returned from a Guid property becomes the Guid default value, so a missing model
        ' and a default key read the same.
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      ' With no model loaded, the write is dropped: no notification is raised and no modified flag
      ' is set.
      If ItemModel Is Nothing Then
        Exit Property
      End If
      ' The old value is captured before ChangePropertyValue runs, because afterwards the model
      ' already holds the new one and PropertyModified needs the previous value.
      Dim Changed As Guid = ItemModel.ApplicationAuditionItem
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.ApplicationAuditionItem, value, "ApplicationAuditionItem")
      ' Notifications fire only when ChangePropertyValue reports a change, so assigning the same
      ' key again raises no PropertyChanged.
      If ChangedFlag Then
        RaisePropertyChanged("ApplicationAuditionItem")
      End If
      ' The steps from here on run whether or not the value changed. Assigning an identical value
      ' therefore still marks the model and the row modified and still calls PropertyModified.
      ItemModel.MarkAsModified()
      ' Only attached items pass the flag up to the collection. A detached item may have no
      ' ParentCollection, and this line would then dereference Nothing.
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' Every column setter passes True here. The other arguments are the column name and the
      ' value held before the write.
      PropertyModified("ApplicationAuditionItem", Changed, True)
    End Set
  End Property
  ''' <summary>
  ''' Label lookup order: UserGetLabelDsc may fill _Result and return True to override the label.
  ''' Otherwise the language table is asked for the column key, with the English text passed as the
  ''' second argument.
  ''' </summary>
  Public ReadOnly Property ApplicationAuditionItem_Label As String
    Get
      Dim _Result As String = ""
      ' _Result starts empty and is returned as left by UserGetLabelDsc when that call returns
      ' True.
      If UserGetLabelDsc("ApplicationAuditionItem", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ApplicationAuditionItem", "Application Audition Item")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' UserCodeCheckVisibility decides first: Hidden gives False and Visible gives True. For Default
  ''' this column is shown in every ViewMode, since both branches return True. Any other enum value
  ''' hides it.
  ''' </summary>
  Public ReadOnly Property ApplicationAuditionItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApplicationAuditionItem")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        ' Values outside the three known enum members hide the field rather than show it.
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Returns exactly what UserDefinedToolTip supplies. When that is empty, the tooltip stays empty.
  ''' </summary>
  Public ReadOnly Property ApplicationAuditionItem_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("ApplicationAuditionItem")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  <VSEditor("tblApplicationAuditionItem", "ApplicationLine")>
  Public Property ApplicationLine As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationLine
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid = ItemModel.ApplicationLine
      ' Same write path as ApplicationAuditionItem. The old value is kept for PropertyModified,
      ' and notifications fire only on a reported change.
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.ApplicationLine, value, "ApplicationLine")
      If ChangedFlag Then
        RaisePropertyChanged("ApplicationLine")
        ' Besides the column itself, bindings on ApplicationLine_ApplicationLineLK are told to
        ' refresh because the key they depend on changed.
        RaisePropertyChanged("ApplicationLine_ApplicationLineLK")
      End If
      ItemModel.MarkAsModified()
      ' Propagates to the collection only when attached, as in every column setter.
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ApplicationLine", Changed, True)
    End Set
  End Property
  Public ReadOnly Property ApplicationLine_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ApplicationLine", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ApplicationLine", "Application Line")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Key columns are shown under Default in every ViewMode; only user code can hide them.
  ''' </summary>
  Public ReadOnly Property ApplicationLine_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApplicationLine")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationLine_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("ApplicationLine")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  <VSEditor("tblApplicationAuditionItem", "AuditionItem")>
  Public Property AuditionItem As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.AuditionItem
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid = ItemModel.AuditionItem
      ' Same write path as the other key columns. No dependent names are raised here because
      ' nothing else in this class reads AuditionItem.
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.AuditionItem, value, "AuditionItem")
      If ChangedFlag Then
        RaisePropertyChanged("AuditionItem")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("AuditionItem", Changed, True)
    End Set
  End Property
  Public ReadOnly Property AuditionItem_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("AuditionItem", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property AuditionItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionItem")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AuditionItem_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("AuditionItem")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Free-text column. The VSEditor attribute carries MaxLength 100, but the setter itself neither
  ''' truncates nor checks the length.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "CurrentlyLearningAt", MaxLength:=100)>
  Public Property CurrentlyLearningAt As String
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return "(CurrentlyLearningAt Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.CurrentlyLearningAt
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is rejected before anything else, so this column cannot be set to Nothing through
      ' the property. Assign an empty string to clear it.
      If value Is Nothing Then
        Exit Property
      End If
      If ItemModel Is Nothing Then
        Exit Property
      End If
      ' The previous text is kept for PropertyModified before the model is overwritten.
      Dim Changed As String = ItemModel.CurrentlyLearningAt
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.CurrentlyLearningAt, value, "CurrentlyLearningAt")
      If ChangedFlag Then
        RaisePropertyChanged("CurrentlyLearningAt")
        ' CurrentlyLearningAt_Visible depends on whether the text is empty in Add mode, so it is
        ' re-raised whenever the text changes.
        RaisePropertyChanged("CurrentlyLearningAt_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("CurrentlyLearningAt", Changed, True)
    End Set
  End Property
  Public ReadOnly Property CurrentlyLearningAt_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("CurrentlyLearningAt", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("CurrentlyLearningAt", "Currently Learning At")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property CurrentlyLearningAt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CurrentlyLearningAt")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' In Add mode the field is hidden while empty and shown once text is entered: "" gives
            ' False and "X" gives True. VB string comparison treats Nothing as equal to "", so a
            ' missing model also hides it. Every other mode shows it.
            If CurrentlyLearningAt = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CurrentlyLearningAt_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("CurrentlyLearningAt")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  <VSEditor("tblApplicationAuditionItem", "CurrentTeacherName", MaxLength:=100)>
  Public Property CurrentTeacherName As String
    Get
      ' Design mode returns a fixed marker string, so designers see the field filled.
      If Bootstrapper.IsDesignMode = True Then
        Return "(CurrentTeacherName Value)"
      End If
      If ItemModel IsNot Nothing Then
        Return ItemModel.CurrentTeacherName
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' As with CurrentlyLearningAt, a Nothing value is ignored rather than stored.
      If value Is Nothing Then
        Exit Property
      End If
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As String = ItemModel.CurrentTeacherName
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.CurrentTeacherName, value, "CurrentTeacherName")
      If ChangedFlag Then
        RaisePropertyChanged("CurrentTeacherName")
        ' Re-raises CurrentTeacherName_Visible because, in Add mode, visibility follows whether
        ' the name is empty.
        RaisePropertyChanged("CurrentTeacherName_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("CurrentTeacherName", Changed, True)
    End Set
  End Property
  Public ReadOnly Property CurrentTeacherName_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("CurrentTeacherName", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("CurrentTeacherName", "Current Teacher Name")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property CurrentTeacherName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CurrentTeacherName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Add mode hides the name until it is non-empty. Other modes always show it.
            If CurrentTeacherName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CurrentTeacherName_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("CurrentTeacherName")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Optional key into the ExamBoard lookup. Nothing means no board is selected, which
  ''' ExamBoard_IsChecked reports as unticked.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamBoard")>
  Public Property ExamBoard As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        ' Both branches return the model's value, so a Nothing model value stays Nothing.
        If ItemModel.ExamBoard.HasValue Then
          Return ItemModel.ExamBoard
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      ' Writes are dropped without a model, so ticking ExamBoard_IsChecked before a model exists
      ' leaves ExamBoard Nothing.
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid? = ItemModel.ExamBoard
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard")
      If ChangedFlag Then
        RaisePropertyChanged("ExamBoard")
        ' Visibility and the resolved lookup entry both derive from this key, so they are
        ' re-raised together with it.
        RaisePropertyChanged("ExamBoard_Visible")
        RaisePropertyChanged("ExamBoard_ExamBoardLK")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ExamBoard", Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoard_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoard", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Checkbox front end for the optional key. It reads as ticked exactly when ExamBoard has a
  ''' value. The setter either clears the key or picks a default entry; it never writes the model
  ''' directly.
  ''' </summary>
  Public Property ExamBoard_IsChecked() As Boolean
    Get
      Return ExamBoard.HasValue
    End Get
    Set(value As Boolean)
      ' The old ticked state is recorded for PropertyModified, which receives a Boolean here
      ' rather than the key.
      Dim _Changed As Boolean = ExamBoard.HasValue
      ' Unticking goes through the ExamBoard setter, so the model is cleared and marked modified
      ' in the usual way.
      If value = False Then
        ExamBoard = Nothing
      Else
        ' Ticking needs AvailableExamBoardLK to be a list. That list is Nothing when neither
        ' GetAvailableLK nor ExamBoardLK supplies one, so lookups must be loaded before the box is
        ' ticked. An empty list shows a message and leaves ExamBoard unset, so the box reads back
        ' as unticked.
        If AvailableExamBoardLK.Count = 0 Then
          DisplayMessage("Select " & ExamBoard_Label, "No 'Exam Boards' found. Please close this form and define at least one 'Exam Board' in order to select this option")
        Else
          ' Picks the first available entry as the default. Example: with boards A, B and C and
          ' ExamBoard Nothing, the ExamBoard_ExamBoardLK setter caches A and, since the key is
          ' Nothing, writes A's ID to ExamBoard. ExamBoard_IsChecked then reads True.
          ExamBoard_ExamBoardLK = AvailableExamBoardLK(0)
          RaisePropertyChanged("ExamBoard_ExamBoardLK")
        End If
      End If
      ' Raised in every branch, including the empty-list one, so a bound checkbox re-reads the
      ' real state and unticks itself when nothing was selected.
      RaisePropertyChanged("ExamBoard_IsChecked")
      RaisePropertyChanged("ExamBoard_Visible")
      ' Passes the ticked state from before the change, not the new one.
      PropertyModified("ExamBoard_IsChecked", _Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' In Add mode the key is hidden until a board is chosen. Ticking ExamBoard_IsChecked
            ' sets one, which is why that setter re-raises this property.
            If Not ExamBoard.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ExamBoard_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("ExamBoard")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Optional key into the ExamBoardGrade lookup list. ExamBoardGradeCurrentEstimate uses the same
  ''' list.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamBoardGrade")>
  Public Property ExamBoardGrade As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.ExamBoardGrade.HasValue Then
          Return ItemModel.ExamBoardGrade
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      ' As with every column setter, the write is dropped when no model is loaded.
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid? = ItemModel.ExamBoardGrade
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade")
      If ChangedFlag Then
        RaisePropertyChanged("ExamBoardGrade")
        RaisePropertyChanged("ExamBoardGrade_Visible")
        ' Re-raises the resolved grade entry so labels bound to its description refresh.
        RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ExamBoardGrade", Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGrade_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGrade", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Works like ExamBoard_IsChecked, drawing its default from AvailableExamBoardGradeLK.
  ''' </summary>
  Public Property ExamBoardGrade_IsChecked() As Boolean
    Get
      Return ExamBoardGrade.HasValue
    End Get
    Set(value As Boolean)
      Dim _Changed As Boolean = ExamBoardGrade.HasValue
      If value = False Then
        ExamBoardGrade = Nothing
      Else
        ' An empty grade list leaves ExamBoardGrade Nothing after the message, so the box reads
        ' back as unticked.
        If AvailableExamBoardGradeLK.Count = 0 Then
          DisplayMessage("Select " & ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
        Else
          ' The first available grade becomes the default. The ExamBoardGrade_ExamBoardGradeLK
          ' setter then writes its ID to ExamBoardGrade.
          ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
          RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
        End If
      End If
      RaisePropertyChanged("ExamBoardGrade_IsChecked")
      RaisePropertyChanged("ExamBoardGrade_Visible")
      PropertyModified("ExamBoardGrade_IsChecked", _Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGrade_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Add mode hides the grade until one is chosen.
            If Not ExamBoardGrade.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("ExamBoardGrade")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Second optional grade key. It draws on the same ExamBoardGrade lookup list as ExamBoardGrade
  ''' but resolves and caches its entry separately.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamBoardGradeCurrentEstimate")>
  Public Property ExamBoardGradeCurrentEstimate As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.ExamBoardGradeCurrentEstimate.HasValue Then
          Return ItemModel.ExamBoardGradeCurrentEstimate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid? = ItemModel.ExamBoardGradeCurrentEstimate
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.ExamBoardGradeCurrentEstimate, value, "ExamBoardGradeCurrentEstimate")
      If ChangedFlag Then
        RaisePropertyChanged("ExamBoardGradeCurrentEstimate")
        RaisePropertyChanged("ExamBoardGradeCurrentEstimate_Visible")
        ' Raises the CurrentEstimate-specific LK property, not ExamBoardGrade_ExamBoardGradeLK,
        ' because the two keys are resolved independently.
        RaisePropertyChanged("ExamBoardGradeCurrentEstimate_ExamBoardGradeLK")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ExamBoardGradeCurrentEstimate", Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGradeCurrentEstimate", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Checkbox for the estimate key. It is ticked when ExamBoardGradeCurrentEstimate has a value,
  ''' independently of ExamBoardGrade_IsChecked.
  ''' </summary>
  Public Property ExamBoardGradeCurrentEstimate_IsChecked() As Boolean
    Get
      Return ExamBoardGradeCurrentEstimate.HasValue
    End Get
    Set(value As Boolean)
      Dim _Changed As Boolean = ExamBoardGradeCurrentEstimate.HasValue
      If value = False Then
        ExamBoardGradeCurrentEstimate = Nothing
      Else
        ' Same precondition and message as ExamBoardGrade_IsChecked, because both read
        ' AvailableExamBoardGradeLK.
        If AvailableExamBoardGradeLK.Count = 0 Then
          DisplayMessage("Select " & ExamBoardGradeCurrentEstimate_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
        Else
          ' The default is the first grade in the shared list, so both grade keys start on the
          ' same entry when ticked from empty.
          ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
          RaisePropertyChanged("ExamBoardGradeCurrentEstimate_ExamBoardGradeLK")
        End If
      End If
      RaisePropertyChanged("ExamBoardGradeCurrentEstimate_IsChecked")
      RaisePropertyChanged("ExamBoardGradeCurrentEstimate_Visible")
      PropertyModified("ExamBoardGradeCurrentEstimate_IsChecked", _Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' In Add mode the estimate stays hidden until it has a value.
            If Not ExamBoardGradeCurrentEstimate.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("ExamBoardGradeCurrentEstimate")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Optional numeric year. Unlike the other optional columns it has no lookup, so its checkbox can
  ''' only clear the value.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamYear")>
  Public Property ExamYear As Integer?
    Get
      If Bootstrapper.IsDesignMode = True Then
        ' Design mode shows the year as 1 without reading the model.
        Return 1
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.ExamYear.HasValue Then
          Return ItemModel.ExamYear
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Integer?)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Integer? = ItemModel.ExamYear
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.ExamYear, value, "ExamYear")
      If ChangedFlag Then
        RaisePropertyChanged("ExamYear")
        ' Re-raises ExamYear_Visible because the Add-mode visibility test reads the year.
        RaisePropertyChanged("ExamYear_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("ExamYear", Changed, True)
    End Set
  End Property
  Public ReadOnly Property ExamYear_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamYear", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamYear", "Exam Year")
      End If
      Return _Result
    End Get
  End Property
  Public Property ExamYear_IsChecked() As Boolean
    Get
      Return ExamYear.HasValue
    End Get
    Set(value As Boolean)
      ' Un-ticking clears the year; ticking keeps it and fills no default.
      Dim _Changed As Boolean = ExamYear.HasValue
      If value = False Then ExamYear = Nothing
      RaisePropertyChanged("ExamYear_IsChecked")
      RaisePropertyChanged("ExamYear_Visible")
      PropertyModified("ExamYear_IsChecked", _Changed, True)
    End Set
  End Property
  ''' <summary>
  ''' Same Hidden/Visible handling as the other columns. Under Default, every mode except Add shows
  ''' the year.
  ''' </summary>
  Public ReadOnly Property ExamYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamYear")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If ExamYear = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ExamYear_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("ExamYear")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Optional key into the Genre lookup list.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "Genre")>
  Public Property Genre As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.Genre.HasValue Then
          Return ItemModel.Genre
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid? = ItemModel.Genre
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.Genre, value, "Genre")
      If ChangedFlag Then
        RaisePropertyChanged("Genre")
        RaisePropertyChanged("Genre_Visible")
        ' Re-raises Genre_GenreLK so every Genre_* property that reads the resolved entry
        ' refreshes.
        RaisePropertyChanged("Genre_GenreLK")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Genre", Changed, True)
    End Set
  End Property
  Public ReadOnly Property Genre_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Genre", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Genre", "Genre")
      End If
      Return _Result
    End Get
  End Property
  Public Property Genre_IsChecked() As Boolean
    Get
      Return Genre.HasValue
    End Get
    Set(value As Boolean)
      Dim _Changed As Boolean = Genre.HasValue
      ' Clearing goes through the Genre setter, which also clears the entry that Genre_GenreLK
      ' resolves, since that getter returns Nothing for a Nothing key.
      If value = False Then
        Genre = Nothing
      Else
        ' An empty Genre list only shows the message. Genre stays Nothing, and Genre_IsChecked
        ' reads False afterwards.
        If AvailableGenreLK.Count = 0 Then
          DisplayMessage("Select " & Genre_Label, "No 'Genres' found. Please close this form and define at least one 'Genre' in order to select this option")
        Else
          ' Selecting the first entry writes Genre through the Genre_GenreLK setter.
          Genre_GenreLK = AvailableGenreLK(0)
          RaisePropertyChanged("Genre_GenreLK")
        End If
      End If
      RaisePropertyChanged("Genre_IsChecked")
      RaisePropertyChanged("Genre_Visible")
      PropertyModified("Genre_IsChecked", _Changed, True)
    End Set
  End Property
  Public ReadOnly Property Genre_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Genre")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If Not Genre.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Genre_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("Genre")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Optional key into the LearningDuration lookup list.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "LearningDuration")>
  Public Property LearningDuration As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.LearningDuration.HasValue Then
          Return ItemModel.LearningDuration
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid? = ItemModel.LearningDuration
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.LearningDuration, value, "LearningDuration")
      If ChangedFlag Then
        RaisePropertyChanged("LearningDuration")
        RaisePropertyChanged("LearningDuration_Visible")
        RaisePropertyChanged("LearningDuration_LearningDurationLK")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("LearningDuration", Changed, True)
    End Set
  End Property
  Public ReadOnly Property LearningDuration_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("LearningDuration", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
      End If
      Return _Result
    End Get
  End Property
  Public Property LearningDuration_IsChecked() As Boolean
    Get
      Return LearningDuration.HasValue
    End Get
    Set(value As Boolean)
      Dim _Changed As Boolean = LearningDuration.HasValue
      If value = False Then
        LearningDuration = Nothing
      Else
        ' Same pattern with the LearningDuration lookup: an empty list shows a message, otherwise
        ' the first entry becomes the key.
        If AvailableLearningDurationLK.Count = 0 Then
          DisplayMessage("Select " & LearningDuration_Label, "No 'Learning Durations' found. Please close this form and define at least one 'Learning Duration' in order to select this option")
        Else
          LearningDuration_LearningDurationLK = AvailableLearningDurationLK(0)
          RaisePropertyChanged("LearningDuration_LearningDurationLK")
        End If
      End If
      RaisePropertyChanged("LearningDuration_IsChecked")
      RaisePropertyChanged("LearningDuration_Visible")
      PropertyModified("LearningDuration_IsChecked", _Changed, True)
    End Set
  End Property
  Public ReadOnly Property LearningDuration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDuration")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Add mode keeps LearningDuration hidden until a duration is chosen.
            If Not LearningDuration.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property LearningDuration_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("LearningDuration")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
  ''' <summary>
  ''' Optional key into the Subject lookup list.
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "Subject")>
  Public Property Subject As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel IsNot Nothing Then
        If ItemModel.Subject.HasValue Then
          Return ItemModel.Subject
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Guid?)
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim Changed As Guid? = ItemModel.Subject
      Dim ChangedFlag As Boolean = ChangePropertyValue(ItemModel.Subject, value, "Subject")
      If ChangedFlag Then
        RaisePropertyChanged("Subject")
        RaisePropertyChanged("Subject_Visible")
        RaisePropertyChanged("Subject_SubjectLK")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified("Subject", Changed, True)
    End Set
  End Property
  Public ReadOnly Property Subject_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Subject", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return _Result
    End Get
  End Property
  Public Property Subject_IsChecked() As Boolean
    Get
      Return Subject.HasValue
    End Get
    Set(value As Boolean)
      Dim _Changed As Boolean = Subject.HasValue
      If value = False Then
        Subject = Nothing
      Else
        ' Subject follows the same tick rule: the first entry of AvailableSubjectLK becomes the
        ' default.
        If AvailableSubjectLK.Count = 0 Then
          DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
        Else
          Subject_SubjectLK = AvailableSubjectLK(0)
          RaisePropertyChanged("Subject_SubjectLK")
        End If
      End If
      RaisePropertyChanged("Subject_IsChecked")
      RaisePropertyChanged("Subject_Visible")
      PropertyModified("Subject_IsChecked", _Changed, True)
    End Set
  End Property
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' In Add mode Subject stays hidden until a subject is chosen. Subject_IsChecked
            ' re-raises this property after changing it.
            If Not Subject.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim _Result As String = UserDefinedToolTip("Subject")
      If _Result = "" Then
        _Result = ""
      End If
      Return _Result
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Pass-through to the collection's ParentUpdateableViewModel. It is Nothing for an item without
  ''' a collection.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same pass-through for the container view model, also Nothing without a collection.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property
#Region "Constructors"
  ''' <summary>
  ''' Connects the item to its collection before anything else, because ParentCollection, used by
  ''' the Attach step and by the lookup properties, reads the inherited ParentListCollection.
  ''' ItemModel may be Nothing; the column setters then ignore writes until GetItemAsync loads a
  ''' model.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ApplicationAuditionItemViewModelCollection,
                 ByVal Attach As Boolean,
                 ByVal ItemModel As IBaseModel,
                 Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                 Optional ComplexViewModel As Boolean = True)

    ' The parameter named ParentCollection hides the property of the same name here, so this line
    ' uses the argument.
    MyBase.ParentListCollection = DirectCast(ParentCollection, IListBaseViewCollection)
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' An attached item adds itself to the collection's VmList. Passing Attach True therefore
    ' requires a collection that is not Nothing.
    If Attach Then
      ' Me. selects the property rather than the parameter. Both refer to the same collection at
      ' this point.
      Me.ParentCollection.VmList.Add(Me)
    End If

    Me.ItemTypeDsc = "ApplicationAuditionItems"
    ' Called last, after the collection, model, lookup view model, flags and ItemTypeDsc are all
    ' assigned.
    InitialiseViewModel()

  End Sub
#End Region

  ''' <summary>
  ''' Lookup list for ExamBoard. With a collection, all rows share the collection's list and the
  ''' getter ignores m_ExamBoardLK; only a standalone item reads its own field. The setter always
  ''' writes m_ExamBoardLK, so setting it on a collection-owned item does not change what the getter
  ''' returns.
  ''' </summary>
  Public Shadows Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ExamBoardLK
      Else
        Return m_ExamBoardLK
      End If
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      ' ChangePropertyValue gets an empty name. When the list is replaced, ExamBoard is raised
      ' explicitly so its bindings re-read.
      If ChangePropertyValue(m_ExamBoardLK, value, "") Then
        RaisePropertyChanged("ExamBoard")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Entries offered for selection, tried in order. First, if GetAvailableLK returns a sequence, it
  ''' is returned as a List. Next, ExamBoardLK is passed through FilterLookup with the ExamBoard
  ''' column name. Otherwise the result is Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      Dim _Result = GetAvailableLK(Of LKExamBoardViewModel)()
      If _Result IsNot Nothing Then
        Return _Result.ToList
      ElseIf ExamBoardLK IsNot Nothing Then
        ' FilterLookup is reached only when GetAvailableLK yields Nothing and a list exists, so a
        ' user-supplied sequence always takes priority over filtering.
        Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Shared by ExamBoardGrade and ExamBoardGradeCurrentEstimate, although the setter raises only
  ''' ExamBoardGrade.
  ''' </summary>
  Public Shadows Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ExamBoardGradeLK
      Else
        Return m_ExamBoardGradeLK
      End If
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      If ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then
        RaisePropertyChanged("ExamBoardGrade")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Offered to both grade checkboxes, so both see the same filtering by the ExamBoardGrade column
  ''' name.
  ''' </summary>
  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      Dim _Result = GetAvailableLK(Of LKExamBoardGradeViewModel)()
      If _Result IsNot Nothing Then
        Return _Result.ToList
      ElseIf ExamBoardGradeLK IsNot Nothing Then
        Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same sharing rule as ExamBoardLK: the collection's list wins whenever a collection exists.
  ''' </summary>
  Public Shadows Property GenreLK As List(Of LKGenreViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.GenreLK
      Else
        Return m_GenreLK
      End If
    End Get
    Set(value As List(Of LKGenreViewModel))
      If ChangePropertyValue(m_GenreLK, value, "") Then
        RaisePropertyChanged("Genre")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Same three-step source order as AvailableExamBoardLK, filtered on the Genre column.
  ''' </summary>
  Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
    Get
      Dim _Result = GetAvailableLK(Of LKGenreViewModel)()
      If _Result IsNot Nothing Then
        Return _Result.ToList
      ElseIf GenreLK IsNot Nothing Then
        Return FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same collection-first rule for the LearningDuration list.
  ''' </summary>
  Public Shadows Property LearningDurationLK As List(Of LKLearningDurationViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.LearningDurationLK
      Else
        Return m_LearningDurationLK
      End If
    End Get
    Set(value As List(Of LKLearningDurationViewModel))
      If ChangePropertyValue(m_LearningDurationLK, value, "") Then
        RaisePropertyChanged("LearningDuration")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Same source order as the other Available lists, filtered on LearningDuration.
  ''' </summary>
  Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
    Get
      Dim _Result = GetAvailableLK(Of LKLearningDurationViewModel)()
      If _Result IsNot Nothing Then
        Return _Result.ToList
      ElseIf LearningDurationLK IsNot Nothing Then
        Return FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same collection-first rule for the Subject list.
  ''' </summary>
  Public Shadows Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.SubjectLK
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
  ''' Same source order, filtered on Subject.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      Dim _Result = GetAvailableLK(Of LKSubjectViewModel)()
      If _Result IsNot Nothing Then
        Return _Result.ToList
      ElseIf SubjectLK IsNot Nothing Then
        Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' The item's own lookup lists, read only when the item has no ParentCollection. LoadLookupsAsync
  ''' fills them through the *LK setters.
  ''' </summary>
  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Private m_GenreLK As List(Of LKGenreViewModel)
  Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  ''' <summary>
  ''' Last resolved lookup entry per key, reused while its ID still matches the key. The two grade
  ''' keys keep separate caches even though they search the same list.
  ''' </summary>
  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
  Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
  Private m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
  Private m_Genre_GenreLK As LKGenreViewModel
  Private m_LearningDuration_LearningDurationLK As LKLearningDurationViewModel
  Private m_Subject_SubjectLK As LKSubjectViewModel

  'LookupLK
  Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Get
      ' Resolves the ExamBoard key to its lookup entry. A Nothing key gives Nothing before any
      ' list is touched.
      If ExamBoard Is Nothing Then
        Return Nothing
      End If
      ' When the collection's ParentUpdateableViewModel is exactly an ExamBoardViewModel, its own
      ' LK entry is returned without comparing IDs. The test uses GetType Is, so subclasses do not
      ' count.
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ExamBoardViewModel) Then
        Return DirectCast(ParentCollection.ParentUpdateableViewModel, ExamBoardViewModel).LKExamBoardViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso ExamBoardLK Is Nothing Then
        Return Nothing
      Else
        ' The cached entry is returned only when its ID equals the current key. On a mismatch the
        ' empty Then branch falls through to a fresh scan.
        If m_ExamBoard_ExamBoardLK IsNot Nothing Then
          If m_ExamBoard_ExamBoardLK.ID <> ExamBoard Then
          Else
            'Same as current cached LK item
            Return m_ExamBoard_ExamBoardLK
          End If
        End If
        ' Linear scan of whichever list applies; the first entry with a matching ID is cached and
        ' returned. Example: with key K and list [A, K, B], K is cached on the second iteration
        ' and the loop stops.
        If ParentCollection IsNot Nothing Then
          For Each _LK As LKExamBoardViewModel In ParentCollection.ExamBoardLK
            If _LK.ID = ExamBoard Then
              m_ExamBoard_ExamBoardLK = _LK
              Return m_ExamBoard_ExamBoardLK
            End If
          Next
        Else
          For Each _LK As LKExamBoardViewModel In ExamBoardLK
            If _LK.ID = ExamBoard Then
              m_ExamBoard_ExamBoardLK = _LK
              Return m_ExamBoard_ExamBoardLK
            End If
          Next
        End If
        Return m_ExamBoard_ExamBoardLK
      End If
    End Get
    Set(ByVal value As LKExamBoardViewModel)
      ' The cache is replaced first, so right after ExamBoard is updated below, the getter's cache
      ' check matches. Setting Nothing clears only the cache and leaves the key as it is.
      m_ExamBoard_ExamBoardLK = value
      If m_ExamBoard_ExamBoardLK IsNot Nothing Then
        ' The Is Nothing clause is needed because comparing a Nothing Guid? with <> yields Nothing
        ' rather than True. With it, a first selection on an empty key still writes through.
        If ExamBoard <> m_ExamBoard_ExamBoardLK.ID OrElse
          ExamBoard Is Nothing Then
          ' Writing the key runs the full ExamBoard setter, which raises its notifications and
          ' flags the model modified.
          ExamBoard = m_ExamBoard_ExamBoardLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Goes through ExamBoard_ExamBoardLK on every read and is Nothing while no board resolves.
  ''' </summary>
  Public ReadOnly Property ExamBoard_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _LK As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.DisplayName
    End Get
  End Property
  ''' <summary>
  ''' Read-only value taken from the resolved board entry. It has no setter and changes only when
  ''' the resolved entry changes.
  ''' </summary>
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
  Public ReadOnly Property ExamBoard_ExamBoardName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ExamBoardName Value)"
      End If
      Dim _LK As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.ExamBoardName
    End Get
  End Property
  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim _Result As String = ""
      ' The user-code key carries the ExamBoard_ prefix, while the language key is the bare column
      ' name. A label can be overridden for this key alone while other keys keep the shared text.
      If UserGetLabelDsc("ExamBoard_ExamBoardName", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Hidden in Add mode while no board resolves, since the name is then Nothing and
            ' Nothing = "" is True in VB.
            If ExamBoard_ExamBoardName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblExamBoard", "Archive")>
  Public ReadOnly Property ExamBoard_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        ' For a Boolean property, Return Nothing yields False, both in design mode and when no
        ' board resolves.
        Return Nothing
      End If
      Dim _LK As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoard_Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("", "GradeCnt")>
  Public ReadOnly Property ExamBoard_GradeCnt As Integer?
    Get
      ' Integer? taken from the resolved board. It is 1 in design mode and Nothing when no board
      ' resolves.
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      Dim _LK As LKExamBoardViewModel = ExamBoard_ExamBoardLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.GradeCnt
    End Get
  End Property
  Public ReadOnly Property ExamBoard_GradeCnt_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoard_GradeCnt", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoard_GradeCnt_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoard_GradeCnt")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If ExamBoard_GradeCnt = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'LookupLK
  Public Property ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Get
      ' Same resolution steps as ExamBoard_ExamBoardLK, keyed on ExamBoardGrade and checking for
      ' an ExamBoardGradeViewModel parent.
      If ExamBoardGrade Is Nothing Then
        Return Nothing
      End If
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
        ' Inside an ExamBoardGradeViewModel parent this returns that parent's entry, whatever
        ' ExamBoardGrade holds.
        Return DirectCast(ParentCollection.ParentUpdateableViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
        Return Nothing
      Else
        ' The cache is reused only while its ID still equals ExamBoardGrade. After the key
        ' changes, the list is scanned again.
        If m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing Then
          If m_ExamBoardGrade_ExamBoardGradeLK.ID <> ExamBoardGrade Then
          Else
            'Same as current cached LK item
            Return m_ExamBoardGrade_ExamBoardGradeLK
          End If
        End If
        If ParentCollection IsNot Nothing Then
          For Each _LK As LKExamBoardGradeViewModel In ParentCollection.ExamBoardGradeLK
            If _LK.ID = ExamBoardGrade Then
              m_ExamBoardGrade_ExamBoardGradeLK = _LK
              Return m_ExamBoardGrade_ExamBoardGradeLK
            End If
          Next
        Else
          For Each _LK As LKExamBoardGradeViewModel In ExamBoardGradeLK
            If _LK.ID = ExamBoardGrade Then
              m_ExamBoardGrade_ExamBoardGradeLK = _LK
              Return m_ExamBoardGrade_ExamBoardGradeLK
            End If
          Next
        End If
        Return m_ExamBoardGrade_ExamBoardGradeLK
      End If
    End Get
    Set(ByVal value As LKExamBoardGradeViewModel)
      ' Setting an entry writes its ID to ExamBoardGrade only when the key differs or is empty.
      m_ExamBoardGrade_ExamBoardGradeLK = value
      If m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing Then
        If ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID OrElse
          ExamBoardGrade Is Nothing Then
          ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ExamBoardGrade_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      End If
      ' Each description or display read resolves the entry again through the cache check, so
      ' results follow the current key.
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGrade_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.DisplayName
    End Get
  End Property
  ''' <summary>
  ''' Description of the resolved grade, Nothing while none resolves.
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ExamBoardGradeDsc Value)"
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGrade_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.ExamBoardGradeDsc
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
    Get
      Dim _Result As String = ""
      ' The override key is ExamBoardGrade_ExamBoardGradeDsc, while the language key
      ' ExamBoardGradeDsc is shared with the estimate's description label.
      If UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' In Add mode the description hides while it is Nothing or empty, which covers an
            ' unresolved grade.
            If ExamBoardGrade_ExamBoardGradeDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Exam board of the resolved grade as a plain Guid. With no grade resolved, Return Nothing
  ''' yields the Guid default.
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoard")>
  Public ReadOnly Property ExamBoardGrade_ExamBoard As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGrade_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.ExamBoard
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGrade_ExamBoard", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblExamBoardGrade", "Archive")>
  Public ReadOnly Property ExamBoardGrade_Archive As Boolean
    Get
      ' For a Boolean, Return Nothing gives False, so an unresolved grade reads as not archived.
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGrade_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_Archive_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGrade_Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'LookupLK
  Public Property ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Get
      ' Resolves ExamBoardGradeCurrentEstimate against the same grade list as ExamBoardGrade, with
      ' its own cache, so the two keys can point at different grades.
      If ExamBoardGradeCurrentEstimate Is Nothing Then
        Return Nothing
      End If
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
        ' An ExamBoardGradeViewModel parent short-circuits this key too, so both grade properties
        ' then return the same parent entry.
        Return DirectCast(ParentCollection.ParentUpdateableViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
        Return Nothing
      Else
        ' The cache check compares against the estimate key, not ExamBoardGrade.
        If m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK IsNot Nothing Then
          If m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID <> ExamBoardGradeCurrentEstimate Then
          Else
            'Same as current cached LK item
            Return m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
          End If
        End If
        If ParentCollection IsNot Nothing Then
          For Each _LK As LKExamBoardGradeViewModel In ParentCollection.ExamBoardGradeLK
            If _LK.ID = ExamBoardGradeCurrentEstimate Then
              m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = _LK
              Return m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
            End If
          Next
        Else
          For Each _LK As LKExamBoardGradeViewModel In ExamBoardGradeLK
            If _LK.ID = ExamBoardGradeCurrentEstimate Then
              m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = _LK
              Return m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
            End If
          Next
        End If
        Return m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      End If
    End Get
    Set(ByVal value As LKExamBoardGradeViewModel)
      ' Writes the estimate key, not ExamBoardGrade, even though the entry type is the same.
      m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = value
      If m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK IsNot Nothing Then
        If ExamBoardGradeCurrentEstimate <> m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID OrElse
          ExamBoardGradeCurrentEstimate Is Nothing Then
          ExamBoardGradeCurrentEstimate = m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property ExamBoardGradeCurrentEstimate_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.DisplayName
    End Get
  End Property
  ''' <summary>
  ''' Shares the tblExamBoardGrade attribute with ExamBoardGrade_ExamBoardGradeDsc but reads from
  ''' the estimate's entry.
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ExamBoardGradeDsc Value)"
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.ExamBoardGradeDsc
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Add mode hides the estimate's description until a grade resolves.
            If ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblExamBoardGrade", "ExamBoard")>
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard As Guid
    Get
      ' Board of the estimated grade. It falls back to the Guid default when no estimate resolves.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.ExamBoard
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoard", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoard")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblExamBoardGrade", "Archive")>
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      End If
      Dim _LK As LKExamBoardGradeViewModel = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("ExamBoardGradeCurrentEstimate_Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'LookupLK
  Public Property Genre_GenreLK As LKGenreViewModel
    Get
      ' Genre resolution: a Nothing key gives Nothing, and a GenreViewModel parent supplies its
      ' own entry. Otherwise the cache is checked, then the list is scanned.
      If Genre Is Nothing Then
        Return Nothing
      End If
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel.GetType Is GetType(GenreViewModel) Then
        Return DirectCast(ParentCollection.ParentUpdateableViewModel, GenreViewModel).LKGenreViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.GenreLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso GenreLK Is Nothing Then
        Return Nothing
      Else
        If m_Genre_GenreLK IsNot Nothing Then
          If m_Genre_GenreLK.ID <> Genre Then
          Else
            'Same as current cached LK item
            Return m_Genre_GenreLK
          End If
        End If
        ' With a collection, only the collection's GenreLK is scanned and the item's own m_GenreLK
        ' is never consulted.
        If ParentCollection IsNot Nothing Then
          For Each _LK As LKGenreViewModel In ParentCollection.GenreLK
            If _LK.ID = Genre Then
              m_Genre_GenreLK = _LK
              Return m_Genre_GenreLK
            End If
          Next
        Else
          For Each _LK As LKGenreViewModel In GenreLK
            If _LK.ID = Genre Then
              m_Genre_GenreLK = _LK
              Return m_Genre_GenreLK
            End If
          Next
        End If
        Return m_Genre_GenreLK
      End If
    End Get
    Set(ByVal value As LKGenreViewModel)
      ' Same write-through as the other LK setters: Genre changes only when the entry's ID differs
      ' from it or the key is empty.
      m_Genre_GenreLK = value
      If m_Genre_GenreLK IsNot Nothing Then
        If Genre <> m_Genre_GenreLK.ID OrElse
          Genre Is Nothing Then
          Genre = m_Genre_GenreLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Genre_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _LK As LKGenreViewModel = Genre_GenreLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.DisplayName
    End Get
  End Property
  ''' <summary>
  ''' Description read from the resolved genre. The attribute carries MaxLength 30.
  ''' </summary>
  <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
  Public ReadOnly Property Genre_GenreDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(GenreDsc Value)"
      End If
      Dim _LK As LKGenreViewModel = Genre_GenreLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.GenreDsc
    End Get
  End Property
  Public ReadOnly Property Genre_GenreDsc_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Genre_GenreDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("GenreDsc", "Genre")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property Genre_GenreDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Genre_GenreDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If Genre_GenreDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblGenre", "Position")>
  Public ReadOnly Property Genre_Position As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      Dim _LK As LKGenreViewModel = Genre_GenreLK
      If _LK Is Nothing Then
        ' For an Integer property, Return Nothing yields 0 when no genre resolves.
        Return Nothing
      End If
      Return _LK.Position
    End Get
  End Property
  Public ReadOnly Property Genre_Position_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Genre_Position", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Position", "Position")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property Genre_Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Genre_Position")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Position 0 hides the field in Add mode. That covers both a genre stored at position
            ' 0 and no genre resolved, since both read 0.
            If Genre_Position = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblGenre", "Archive")>
  Public ReadOnly Property Genre_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      End If
      ' Archive flag of the resolved genre. It is False when none resolves.
      Dim _LK As LKGenreViewModel = Genre_GenreLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Archive
    End Get
  End Property
  Public ReadOnly Property Genre_Archive_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Genre_Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property Genre_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Genre_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'LookupLK
  Public Property LearningDuration_LearningDurationLK As LKLearningDurationViewModel
    Get
      ' LearningDuration resolution follows the Genre steps, with LearningDurationViewModel as the
      ' parent type checked.
      If LearningDuration Is Nothing Then
        Return Nothing
      End If
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LearningDurationViewModel) Then
        Return DirectCast(ParentCollection.ParentUpdateableViewModel, LearningDurationViewModel).LKLearningDurationViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.LearningDurationLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso LearningDurationLK Is Nothing Then
        Return Nothing
      Else
        If m_LearningDuration_LearningDurationLK IsNot Nothing Then
          If m_LearningDuration_LearningDurationLK.ID <> LearningDuration Then
          Else
            'Same as current cached LK item
            Return m_LearningDuration_LearningDurationLK
          End If
        End If
        ' Scans the collection's list when there is one, and otherwise the item's own list.
        If ParentCollection IsNot Nothing Then
          For Each _LK As LKLearningDurationViewModel In ParentCollection.LearningDurationLK
            If _LK.ID = LearningDuration Then
              m_LearningDuration_LearningDurationLK = _LK
              Return m_LearningDuration_LearningDurationLK
            End If
          Next
        Else
          For Each _LK As LKLearningDurationViewModel In LearningDurationLK
            If _LK.ID = LearningDuration Then
              m_LearningDuration_LearningDurationLK = _LK
              Return m_LearningDuration_LearningDurationLK
            End If
          Next
        End If
        Return m_LearningDuration_LearningDurationLK
      End If
    End Get
    Set(ByVal value As LKLearningDurationViewModel)
      ' Same write-through rule: LearningDuration is written only when the entry's ID differs or
      ' the key is empty.
      m_LearningDuration_LearningDurationLK = value
      If m_LearningDuration_LearningDurationLK IsNot Nothing Then
        If LearningDuration <> m_LearningDuration_LearningDurationLK.ID OrElse
          LearningDuration Is Nothing Then
          LearningDuration = m_LearningDuration_LearningDurationLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property LearningDuration_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _LK As LKLearningDurationViewModel = LearningDuration_LearningDurationLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.DisplayName
    End Get
  End Property
  <VSEditor("tblLearningDuration", "LearningDurationDsc", MaxLength:=30)>
  Public ReadOnly Property LearningDuration_LearningDurationDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LearningDurationDsc Value)"
      End If
      ' Description of the resolved duration. Nothing here also hides it in Add mode through its
      ' _Visible check.
      Dim _LK As LKLearningDurationViewModel = LearningDuration_LearningDurationLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.LearningDurationDsc
    End Get
  End Property
  Public ReadOnly Property LearningDuration_LearningDurationDsc_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("LearningDuration_LearningDurationDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("LearningDurationDsc", "Learning Duration")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property LearningDuration_LearningDurationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDuration_LearningDurationDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If LearningDuration_LearningDurationDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblLearningDuration", "Position")>
  Public ReadOnly Property LearningDuration_Position As Integer
    Get
      ' Returns 0 when no duration resolves, which also hides it in Add mode.
      If Bootstrapper.IsDesignMode Then
        Return 1
      End If
      Dim _LK As LKLearningDurationViewModel = LearningDuration_LearningDurationLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Position
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Position_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("LearningDuration_Position", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Position", "Position")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Position_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDuration_Position")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If LearningDuration_Position = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblLearningDuration", "Archive")>
  Public ReadOnly Property LearningDuration_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      End If
      Dim _LK As LKLearningDurationViewModel = LearningDuration_LearningDurationLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Archive
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Archive_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("LearningDuration_Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LearningDuration_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  'LookupLK
  Public Property Subject_SubjectLK As LKSubjectViewModel
    Get
      ' Subject resolution; a SubjectViewModel parent returns its own entry.
      If Subject Is Nothing Then
        Return Nothing
      End If
      If ParentCollection IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
         ParentCollection.ParentUpdateableViewModel.GetType Is GetType(SubjectViewModel) Then
        Return DirectCast(ParentCollection.ParentUpdateableViewModel, SubjectViewModel).LKSubjectViewModel
      ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
        Return Nothing
      Else
        ' Reuses the cached subject only while its ID matches Subject.
        If m_Subject_SubjectLK IsNot Nothing Then
          If m_Subject_SubjectLK.ID <> Subject Then
          Else
            'Same as current cached LK item
            Return m_Subject_SubjectLK
          End If
        End If
        If ParentCollection IsNot Nothing Then
          For Each _LK As LKSubjectViewModel In ParentCollection.SubjectLK
            If _LK.ID = Subject Then
              m_Subject_SubjectLK = _LK
              Return m_Subject_SubjectLK
            End If
          Next
        Else
          For Each _LK As LKSubjectViewModel In SubjectLK
            If _LK.ID = Subject Then
              m_Subject_SubjectLK = _LK
              Return m_Subject_SubjectLK
            End If
          Next
        End If
        Return m_Subject_SubjectLK
      End If
    End Get
    Set(ByVal value As LKSubjectViewModel)
      ' Same write-through rule for Subject.
      m_Subject_SubjectLK = value
      If m_Subject_SubjectLK IsNot Nothing Then
        If Subject <> m_Subject_SubjectLK.ID OrElse
          Subject Is Nothing Then
          Subject = m_Subject_SubjectLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property Subject_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      End If
      Dim _LK As LKSubjectViewModel = Subject_SubjectLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.DisplayName
    End Get
  End Property
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public ReadOnly Property Subject_SubjectDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubjectDsc Value)"
      End If
      ' Description of the resolved subject; Nothing when none resolves.
      Dim _LK As LKSubjectViewModel = Subject_SubjectLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.SubjectDsc
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectDsc_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Subject_SubjectDsc", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            If Subject_SubjectDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblSubject", "ResourceGroup")>
  Public ReadOnly Property Subject_ResourceGroup As Guid?
    Get
      ' Nullable Guid from the resolved subject. It is Nothing when no subject resolves.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Dim _LK As LKSubjectViewModel = Subject_SubjectLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.ResourceGroup
    End Get
  End Property
  Public ReadOnly Property Subject_ResourceGroup_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Subject_ResourceGroup", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            ' Unlike the other Add-mode tests, this uses Is Nothing on a Guid?, so it hides
            ' exactly when no resource group value is available.
            If Subject_ResourceGroup Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  <VSEditor("tblSubject", "Archive")>
  Public ReadOnly Property Subject_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return Nothing
      End If
      ' Archive flag of the resolved subject. For a Boolean, Return Nothing gives False.
      Dim _LK As LKSubjectViewModel = Subject_SubjectLK
      If _LK Is Nothing Then
        Return Nothing
      End If
      Return _LK.Archive
    End Get
  End Property
  Public ReadOnly Property Subject_Archive_Label As String
    Get
      Dim _Result As String = ""
      If UserGetLabelDsc("Subject_Archive", _Result) = False Then
        _Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return _Result
    End Get
  End Property
  Public ReadOnly Property Subject_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Default
          If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Add Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Loads only when no model is present. Otherwise it completes at once with a new
  ''' ServerReplyContext and makes no server call.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

    If ItemModel Is Nothing Then
      ' The literal 0 binds to the Integer-mask overload, since the other overload needs a Guid
      ' first. The ID then comes from ApplicationAuditionItem.
      Return Await GetItemAsync(0)
    Else
      Return New ServerReplyContext
    End If

  End Function
  ''' <summary>
  ''' Reloads by the current key, forwarding ApplicationAuditionItem and the mask to the ID
  ''' overload.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    Return Await GetItemAsync(ApplicationAuditionItem, IncludeDependantsMask)

  End Function
  Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' The mask is stored on the instance before the update check and the fetch.
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When UpdateRequiredAsync says no update is needed, the call ends with an empty reply and
    ' neither the lookups nor the proxy are touched.
    If Await UpdateRequiredAsync() Then
    Else
      Return New ServerReplyContext
    End If

    'Lookups
    If Me.ParentCollection Is Nothing Then
      ' Only a standalone item loads lookups itself. Items in a collection read the collection's
      ' lists through the *LK properties.
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    BeforeGetItem()
    Dim _ProxyReply As ServerModelReplyContext(Of ApplicationAuditionItemModel)

    ' A new proxy is built for each call, with UseMaster and False.
    _ProxyReply = Await New ApplicationAuditionItemProxy(UseMaster, False).GetApplicationAuditionItemAsync(ID)
    ' A failed reply skips every assignment and is returned unchanged below, so the existing
    ' ItemModel is kept.
    If _ProxyReply.Success = False Then
    Else
      ' A successful reply with no model is turned into a failure whose ErrorContext names the
      ' requested ID, and it is returned at once.
      If _ProxyReply.Model Is Nothing Then
        _ProxyReply.ResultInformation = ""
        _ProxyReply.Success = False
        _ProxyReply.ErrorContext = New ErrorContext(String.Format("ApplicationAuditionItem with ID {0} not found", ID), "", "")
        Return _ProxyReply.ToServerReplyContext
      Else
        ' Assigning through ItemModel replaces the model without notifications. The steps after it
        ' run in this order so linked tables are loaded before AfterGetItemAsync runs.
        ItemModel = _ProxyReply.Model

        Await LoadLinkedTablesAsync()

        Await AfterGetItemAsync()

        ' Cleared last, so any Modified set while loading, including by the hooks above, is reset
        ' and the freshly loaded row starts clean.
        Modified = False
      End If
    End If
    ' Both the success path and the plain failure path return the proxy reply converted to a
    ' ServerReplyContext.
    Return _ProxyReply.ToServerReplyContext

  End Function

  ''' <summary>
  ''' Completes immediately with a new empty ServerReplyContext.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

    Return Await Task.FromResult(New ServerReplyContext)

  End Function
  ''' <summary>
  ''' GetItemAsync calls this after the model is set; here it only returns an empty reply.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

    Return Await Task.FromResult(New ServerReplyContext)

  End Function
  ''' <summary>
  ''' Save pipeline: before-update hook, proxy update, after-update hook. Each step runs only if the
  ''' previous reply succeeded, and the first failing reply is returned as it is.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

    Dim _ProxyReply = Await BeforeUpdateUserCodeAsync()
    If _ProxyReply.Success Then
      ' Sends the current ItemModel through a new proxy built with UseMaster and False.
      _ProxyReply = Await New ApplicationAuditionItemProxy(UseMaster, False).UpdateApplicationAuditionItemAsync(ItemModel)
      If _ProxyReply.Success Then
        _ProxyReply = Await AfterUpdateUserCodeAsync()
        If _ProxyReply.Success Then
          ' Modified is cleared only when all three steps succeed. After any failure the row stays
          ' modified and can be saved again.
          Modified = False
        End If
      End If
    End If
    Return _ProxyReply

  End Function
  ''' <summary>
  ''' Builds five lookup lists once per item, in this order: ExamBoard, ExamBoardGrade, Genre,
  ''' LearningDuration and Subject. Each list comes from its own proxy, and each call is awaited
  ''' before the next starts.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' The flag is set before the first await. A second call while loading is under way returns
    ' True at once, possibly before the lists are filled. A load that fails still leaves the flag
    ' set, so it is not retried.
    If Not LookupsLoaded Then
      LookupsLoaded = True

      'Class Level Lookups
      Dim _LKModelReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await New ExamBoardProxy(UseMaster, False).ExamBoardLookupAsync("").ConfigureAwait(False)

      ' ConfigureAwait(False) on the lookup calls lets the rest of the method continue on a
      ' thread-pool thread. The list assignments and notifications below may therefore run off the
      ' calling thread.
      Dim _NewLKCollection As List(Of LKExamBoardViewModel) = New List(Of LKExamBoardViewModel)
      If _LKModelReply.Success Then
        For Each _LK In _LKModelReply.ModelList
          ' Each reply model is wrapped in a new view model entry, preserving the server's order.
          ' That order decides which entry IsChecked picks as the default.
          _NewLKCollection.Add(New LKExamBoardViewModel() With {.LKExamBoardModel = _LK})
        Next
        ' Assigned through the ExamBoardLK setter, which stores into m_ExamBoardLK. The getter
        ' reads that field only when there is no ParentCollection, which holds when GetItemAsync
        ' calls this method.
        ExamBoardLK = _NewLKCollection
      Else
        ' A failed lookup gives an empty list, not Nothing. Unless GetAvailableLK supplies
        ' entries, ticking ExamBoard_IsChecked then shows the no-boards message instead of failing
        ' on Count.
        ExamBoardLK = New List(Of LKExamBoardViewModel)
      End If
      ' Bindings on the available entries and on the display name refresh once the list exists.
      RaisePropertyChanged("AvailableExamBoardLK")
      RaisePropertyChanged("ExamBoard_DisplayName")
      Dim _LKModelReply1 As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy(UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)

      Dim _NewLKCollection1 As List(Of LKExamBoardGradeViewModel) = New List(Of LKExamBoardGradeViewModel)
      If _LKModelReply1.Success Then
        For Each _LK In _LKModelReply1.ModelList
          _NewLKCollection1.Add(New LKExamBoardGradeViewModel() With {.LKExamBoardGradeModel = _LK})
        Next
        ExamBoardGradeLK = _NewLKCollection1
      Else
        ' An empty list on failure keeps both grade checkboxes on their message path.
        ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
      End If
      RaisePropertyChanged("AvailableExamBoardGradeLK")
      RaisePropertyChanged("ExamBoardGrade_DisplayName")
      ' Both grade keys use this list, so both display names are refreshed.
      RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")
      Dim _LKModelReply2 As ServerLKModelListReplyContext(Of LKGenreModel) = Await New GenreProxy(UseMaster, False).GenreLookupAsync("").ConfigureAwait(False)

      Dim _NewLKCollection2 As List(Of LKGenreViewModel) = New List(Of LKGenreViewModel)
      If _LKModelReply2.Success Then
        For Each _LK In _LKModelReply2.ModelList
          _NewLKCollection2.Add(New LKGenreViewModel() With {.LKGenreModel = _LK})
        Next
        GenreLK = _NewLKCollection2
      Else
        ' Same empty-list fallback for Genre when the lookup fails.
        GenreLK = New List(Of LKGenreViewModel)
      End If
      RaisePropertyChanged("AvailableGenreLK")
      RaisePropertyChanged("Genre_DisplayName")
      Dim _LKModelReply3 As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await New LearningDurationProxy(UseMaster, False).LearningDurationLookupAsync("").ConfigureAwait(False)

      Dim _NewLKCollection3 As List(Of LKLearningDurationViewModel) = New List(Of LKLearningDurationViewModel)
      If _LKModelReply3.Success Then
        For Each _LK In _LKModelReply3.ModelList
          _NewLKCollection3.Add(New LKLearningDurationViewModel() With {.LKLearningDurationModel = _LK})
        Next
        LearningDurationLK = _NewLKCollection3
      Else
        ' Same empty-list fallback for LearningDuration.
        LearningDurationLK = New List(Of LKLearningDurationViewModel)
      End If
      RaisePropertyChanged("AvailableLearningDurationLK")
      RaisePropertyChanged("LearningDuration_DisplayName")
      Dim _LKModelReply4 As ServerLKModelListReplyContext(Of LKSubjectModel) = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)

      Dim _NewLKCollection4 As List(Of LKSubjectViewModel) = New List(Of LKSubjectViewModel)
      If _LKModelReply4.Success Then
        For Each _LK In _LKModelReply4.ModelList
          _NewLKCollection4.Add(New LKSubjectViewModel() With {.LKSubjectModel = _LK})
        Next
        SubjectLK = _NewLKCollection4
      Else
        SubjectLK = New List(Of LKSubjectViewModel)
      End If
      ' The Subject list is loaded last, so Subject bindings refresh after all other lists are in
      ' place.
      RaisePropertyChanged("AvailableSubjectLK")
      RaisePropertyChanged("Subject_DisplayName")

    End If

    ' Returns True on every path, including when lookups were already loaded or a lookup call
    ' failed, so the result cannot tell those cases apart.
    Return True

  End Function

End Class
