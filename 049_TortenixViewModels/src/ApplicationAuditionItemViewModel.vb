' Presents one application audition item to a data-bound UI. Each column of an
' ApplicationAuditionItemModel is exposed as a property with companion _Label, _Visible and
' _ToolTip members, and the optional columns also get an _IsChecked toggle. Guid keys are resolved
' against lookup lists into LK view models, whose fields are exposed read-only. Each write goes
' through the model, marks the model, the item and, when attached, its parent collection as
' modified, and is then reported to PropertyModified. Lookup lists come from the parent collection
' when there is one; otherwise LoadLookups fills them, and GetItem calls it before fetching the
' model through ApplicationAuditionItemProxy. Save runs OKToSave, BeforeUpdateUserCode, the proxy
' update and AfterUpdateUserCode in that order, and in design mode the field getters return fixed
' placeholders instead of reading the model.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Wraps one ApplicationAuditionItemModel held in the base ItemModelBase. Modified, Attached, ID,
''' ViewMode and the user-code hooks called throughout are inherited from
''' ListModifyItemBaseViewModel rather than declared here.
''' </summary>
Public Class ApplicationAuditionItemViewModel
  Inherits ListModifyItemBaseViewModel

  ''' <summary>
  ''' The owning collection. Lookup lists are read from it, and when Attached is True every field
  ''' edit also sets its Modified flag.
  ''' </summary>
  Private m_ParentCollection As ApplicationAuditionItemViewModelCollection
  ''' <summary>
  ''' Setting this also copies the value into the base ParentListCollection, but only when
  ''' ChangePropertyValue reports a change. The two therefore stay in step only if every assignment
  ''' goes through this setter.
  ''' </summary>
  Public Property ParentCollection As ApplicationAuditionItemViewModelCollection
    Get
      Return Me.m_ParentCollection
    End Get
    Set(value As ApplicationAuditionItemViewModelCollection)
      If ChangePropertyValue(Of ApplicationAuditionItemViewModelCollection)(m_ParentCollection, value) Then
        RaisePropertyChanged(NameOf(ParentCollection))
        Me.ParentListCollection = value
      End If
    End Set
  End Property
  ''' <summary>
  ''' A typed view of the base ItemModelBase, and both share one storage slot. CType throws if the
  ''' base holds a model of an unrelated type, and Nothing passes through as Nothing. Because the
  ''' member is Shadows, code holding a base-class reference sees the base member, not this one.
  ''' </summary>
  Public Shadows Property ItemModel As ApplicationAuditionItemModel
    Get
      Return CType(MyBase.ItemModelBase, ApplicationAuditionItemModel)
    End Get
    Set(value As ApplicationAuditionItemModel)
      MyBase.ItemModelBase = value
    End Set
  End Property
  '-------------------------------------------------------------------------------
#Region "Model Properties"
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ApplicationAuditionItem")> Public Property ApplicationAuditionItem As Guid
    Get
      ' The getter checks three cases in order. Design mode gets a fixed placeholder, so designers
      ' render without a model; a loaded model supplies its key; with no model, Nothing converts
      ' to the Guid type's default value, because this property is a non-nullable Guid.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationAuditionItem
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' Keeps the old value so it can be passed to PropertyModified at the end. ItemModel is read
      ' before any check, so this setter must not run until a model has been assigned.
      Dim KeepValue = ItemModel.ApplicationAuditionItem
      ' Change notification is raised only when ChangePropertyValue returns True. The modification
      ' steps below run on every assignment, so writing the same value again still marks the model
      ' and the item as modified.
      If Me.ChangePropertyValue(Of Guid)(ItemModel.ApplicationAuditionItem, value, NameOf(ApplicationAuditionItem)) Then
        RaisePropertyChanged(NameOf(ApplicationAuditionItem))
      End If
      ItemModel.MarkAsModified()
      ' ParentCollection is dereferenced without a check here, so an attached item must have one.
      ' A detached item only flags itself on the next line.
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      ' PropertyModified is called last, after all the modified flags are set, with the property
      ' name, the old value and True.
      Me.PropertyModified(Of Guid)(NameOf(ApplicationAuditionItem), KeepValue, True)
    End Set
  End Property
  ''' <summary>
  ''' UserGetLabelDsc gets the first chance to fill DA_Label by reference. Only when it returns
  ''' False is the caption taken from EnsembleViewModel.GetTextString, with the column key and a
  ''' spaced caption. Every _Label property below works the same way.
  ''' </summary>
  Public ReadOnly Property ApplicationAuditionItem_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ApplicationAuditionItem), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ApplicationAuditionItem", "Application Audition Item")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ApplicationAuditionItem_Visible() As Boolean
    Get
      ' This is the visibility rule shared by every _Visible member. HideCheckInUserCode hides the
      ' field and ShowCheckInUserCode shows it. ShowCheckNone falls through to a view-mode check,
      ' and any other enum value hides the field. For this key column, both branches of the mode
      ' check show it.
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ApplicationAuditionItem))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ApplicationAuditionItem_ToolTip As String
    Get
      ' A tooltip from UserDefinedToolTip wins. If it returns an empty string, or Nothing (which
      ' VB compares equal to an empty string), the tooltip becomes "Enter " plus the property
      ' name, for example "Enter ApplicationAuditionItem".
      Dim S As String = UserDefinedToolTip(NameOf(ApplicationAuditionItem))
      If S = "" Then S = "Enter " & NameOf(ApplicationAuditionItem)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ApplicationLine")> Public Property ApplicationLine As Guid
    Get
      ' Uses the same three-way read as ApplicationAuditionItem: a design placeholder, the model
      ' value, or the Guid default when no model is loaded.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ApplicationLine
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' ApplicationLine is a non-nullable Guid, so it has no _IsChecked toggle, and there is no
      ' way to clear it back to an unset state through this view model.
      Dim KeepValue = ItemModel.ApplicationLine
      ' As with the other columns, the modified flags after this If are set even when the value
      ' did not change.
      If Me.ChangePropertyValue(Of Guid)(ItemModel.ApplicationLine, value, NameOf(ApplicationLine)) Then
        RaisePropertyChanged(NameOf(ApplicationLine))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(ApplicationLine), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ApplicationLine_Label As String
    Get
      Dim DA_Label As String = ""
      ' If user code does not supply a label, the default caption for this column is "Application
      ' Line".
      If UserGetLabelDsc(NameOf(ApplicationLine), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ApplicationLine", "Application Line")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ApplicationLine_Visible() As Boolean
    Get
      ' Under ShowCheckNone this column shows in both view and edit mode, so only the user-code
      ' results can hide it.
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ApplicationLine))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
      ' With no user-defined tooltip, this yields "Enter ApplicationLine".
      Dim S As String = UserDefinedToolTip(NameOf(ApplicationLine))
      If S = "" Then S = "Enter " & NameOf(ApplicationLine)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "AuditionItem")> Public Property AuditionItem As Guid
    Get
      ' The same design, model and default read applies to AuditionItem, which is also a
      ' non-nullable key.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AuditionItem
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      ' As with the other columns, ItemModel must already be assigned before this setter runs.
      Dim KeepValue = ItemModel.AuditionItem
      If Me.ChangePropertyValue(Of Guid)(ItemModel.AuditionItem, value, NameOf(AuditionItem)) Then
        RaisePropertyChanged(NameOf(AuditionItem))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid)(NameOf(AuditionItem), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property AuditionItem_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(AuditionItem), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("AuditionItem", "Audition Item")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property AuditionItem_Visible() As Boolean
    Get
      ' Like the other key columns, AuditionItem is only hidden by user code or an unexpected enum
      ' value.
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(AuditionItem))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
      Dim S As String = UserDefinedToolTip(NameOf(AuditionItem))
      If S = "" Then S = "Enter " & NameOf(AuditionItem)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "Genre")> Public Property Genre As Guid?
    Get
      ' Genre is a nullable key. HasValue is tested so that an unset model value comes back as
      ' Nothing. The design placeholder does carry a value, so design views treat Genre as set.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Genre.HasValue Then
          Return ItemModel.Genre
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Genre_IsChecked assigns Nothing here to clear the key. Notification is then raised only if
      ' the key previously had a value, but the modified flags are set either way.
      Dim KeepValue = ItemModel.Genre
      If Me.ChangePropertyValue(Of Guid?)(ItemModel.Genre, value, NameOf(Genre)) Then
        RaisePropertyChanged(NameOf(Genre))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid?)(NameOf(Genre), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property Genre_Label As String
    Get
      Dim DA_Label As String = ""
      ' With no user label, the caption falls back to "Genre".
      If UserGetLabelDsc(NameOf(Genre), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Genre", "Genre")
      Return DA_Label
    End Get
  End Property
  ''' <summary>
  ''' The checkbox state is not stored; it is True exactly when Genre has a value, so it always
  ''' agrees with the key.
  ''' </summary>
  Public Property Genre_IsChecked As Boolean
    Get
      Return Genre.HasValue
    End Get
    Set(value As Boolean)
      ' Unchecking clears Genre through its setter. Checking assigns the first entry of
      ' AvailableGenreLK through Genre_GenreLK, which writes its ID into Genre. If there are no
      ' active entries, a message is shown and Genre stays unset, so the checkbox reads back
      ' unchecked. For example, when AvailableGenreLK falls back to filtering GenreLK and the list
      ' is A (archived), B, C, checking selects B.
      Dim KeepValue = Genre.HasValue
      If value = False Then
        Genre = Nothing
      Else
        If AvailableGenreLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Genre_Label, "No 'Genres' found. Please close this form and define at least one 'Genre' in order to select this option")
        Else
          Genre_GenreLK = AvailableGenreLK.Item(0)
          RaisePropertyChanged(NameOf(Genre_GenreLK))
        End If
      End If
      ' Genre_Visible is also notified because in view mode it depends on whether Genre has a
      ' value. The old HasValue is what is passed to PropertyModified.
      RaisePropertyChanged(NameOf(Genre_IsChecked))
      RaisePropertyChanged(NameOf(Genre_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(Genre_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property Genre_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Genre))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an unset Genre is hidden rather than shown empty. In edit mode it stays
            ' visible so that it can be filled in.
            If Genre.HasValue = False Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(Genre))
      If S = "" Then S = "Enter " & NameOf(Genre)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "Subject")> Public Property Subject As Guid?
    Get
      ' Subject uses the same nullable read as Genre: placeholder, model value if present, else
      ' Nothing.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Subject.HasValue Then
          Return ItemModel.Subject
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Assigning Nothing clears the subject key. Like every setter here, it requires a loaded
      ' ItemModel.
      Dim KeepValue = ItemModel.Subject
      If Me.ChangePropertyValue(Of Guid?)(ItemModel.Subject, value, NameOf(Subject)) Then
        RaisePropertyChanged(NameOf(Subject))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid?)(NameOf(Subject), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property Subject_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Subject), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Subject", "Subject")
      Return DA_Label
    End Get
  End Property
  Public Property Subject_IsChecked As Boolean
    Get
      Return Subject.HasValue
    End Get
    Set(value As Boolean)
      ' This is the same toggle as Genre_IsChecked, but it draws its default from
      ' AvailableSubjectLK and reports a missing-subjects message when that list is empty.
      Dim KeepValue = Subject.HasValue
      If value = False Then
        Subject = Nothing
      Else
        If AvailableSubjectLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
        Else
          Subject_SubjectLK = AvailableSubjectLK.Item(0)
          RaisePropertyChanged(NameOf(Subject_SubjectLK))
        End If
      End If
      RaisePropertyChanged(NameOf(Subject_IsChecked))
      RaisePropertyChanged(NameOf(Subject_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(Subject_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property Subject_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Subject))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode a missing subject hides the field; in edit mode it stays visible.
            If Subject.HasValue = False Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(Subject))
      If S = "" Then S = "Enter " & NameOf(Subject)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamBoard")> Public Property ExamBoard As Guid?
    Get
      ' ExamBoard follows the nullable read pattern, returning Nothing when the model has no
      ' board.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ExamBoard.HasValue Then
          Return ItemModel.ExamBoard
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Keeps the old nullable value, which may itself be Nothing, for PropertyModified.
      Dim KeepValue = ItemModel.ExamBoard
      If Me.ChangePropertyValue(Of Guid?)(ItemModel.ExamBoard, value, NameOf(ExamBoard)) Then
        RaisePropertyChanged(NameOf(ExamBoard))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid?)(NameOf(ExamBoard), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoard_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoard), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      Return DA_Label
    End Get
  End Property
  Public Property ExamBoard_IsChecked As Boolean
    Get
      Return ExamBoard.HasValue
    End Get
    Set(value As Boolean)
      ' Checking defaults ExamBoard to the first entry of AvailableExamBoardLK. An empty list
      ' shows a message and leaves the board unset.
      Dim KeepValue = ExamBoard.HasValue
      If value = False Then
        ExamBoard = Nothing
      Else
        If AvailableExamBoardLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & ExamBoard_Label, "No 'Exam Boards' found. Please close this form and define at least one 'Exam Board' in order to select this option")
        Else
          ExamBoard_ExamBoardLK = AvailableExamBoardLK.Item(0)
          RaisePropertyChanged(NameOf(ExamBoard_ExamBoardLK))
        End If
      End If
      RaisePropertyChanged(NameOf(ExamBoard_IsChecked))
      RaisePropertyChanged(NameOf(ExamBoard_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(ExamBoard_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoard_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoard))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an unset exam board is hidden.
            If ExamBoard.HasValue = False Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(ExamBoard))
      If S = "" Then S = "Enter " & NameOf(ExamBoard)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamBoardGrade")> Public Property ExamBoardGrade As Guid?
    Get
      ' ExamBoardGrade follows the nullable read pattern, with the design placeholder treated as a
      ' set value.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ExamBoardGrade.HasValue Then
          Return ItemModel.ExamBoardGrade
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' ExamBoardGrade is written independently of ExamBoard; this setter does not check that the
      ' grade belongs to the chosen board.
      Dim KeepValue = ItemModel.ExamBoardGrade
      If Me.ChangePropertyValue(Of Guid?)(ItemModel.ExamBoardGrade, value, NameOf(ExamBoardGrade)) Then
        RaisePropertyChanged(NameOf(ExamBoardGrade))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid?)(NameOf(ExamBoardGrade), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGrade_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGrade), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoardGrade", "Exam Board Grade")
      Return DA_Label
    End Get
  End Property
  Public Property ExamBoardGrade_IsChecked As Boolean
    Get
      Return ExamBoardGrade.HasValue
    End Get
    Set(value As Boolean)
      Dim KeepValue = ExamBoardGrade.HasValue
      If value = False Then
        ExamBoardGrade = Nothing
      Else
        ' Checking defaults the grade to the first active entry of AvailableExamBoardGradeLK, or
        ' shows a message when there is none.
        If AvailableExamBoardGradeLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
        Else
          ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK.Item(0)
          RaisePropertyChanged(NameOf(ExamBoardGrade_ExamBoardGradeLK))
        End If
      End If
      RaisePropertyChanged(NameOf(ExamBoardGrade_IsChecked))
      RaisePropertyChanged(NameOf(ExamBoardGrade_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(ExamBoardGrade_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGrade))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            If ExamBoardGrade.HasValue = False Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(ExamBoardGrade))
      If S = "" Then S = "Enter " & NameOf(ExamBoardGrade)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamBoardGradeCurrentEstimate")> Public Property ExamBoardGradeCurrentEstimate As Guid?
    Get
      ' The current-estimate grade is a second nullable grade key on the same model, read the same
      ' way as ExamBoardGrade.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ExamBoardGradeCurrentEstimate.HasValue Then
          Return ItemModel.ExamBoardGradeCurrentEstimate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Changing the estimate leaves ExamBoardGrade untouched; the two keys are stored separately
      ' in the model.
      Dim KeepValue = ItemModel.ExamBoardGradeCurrentEstimate
      If Me.ChangePropertyValue(Of Guid?)(ItemModel.ExamBoardGradeCurrentEstimate, value, NameOf(ExamBoardGradeCurrentEstimate)) Then
        RaisePropertyChanged(NameOf(ExamBoardGradeCurrentEstimate))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid?)(NameOf(ExamBoardGradeCurrentEstimate), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGradeCurrentEstimate), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
      Return DA_Label
    End Get
  End Property
  Public Property ExamBoardGradeCurrentEstimate_IsChecked As Boolean
    Get
      Return ExamBoardGradeCurrentEstimate.HasValue
    End Get
    Set(value As Boolean)
      Dim KeepValue = ExamBoardGradeCurrentEstimate.HasValue
      If value = False Then
        ExamBoardGradeCurrentEstimate = Nothing
      Else
        ' This draws from the same list as ExamBoardGrade, AvailableExamBoardGradeLK. Both grade
        ' fields therefore choose from one set of grades, and the first active grade becomes the
        ' default.
        If AvailableExamBoardGradeLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & ExamBoardGradeCurrentEstimate_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
        Else
          ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = AvailableExamBoardGradeLK.Item(0)
          RaisePropertyChanged(NameOf(ExamBoardGradeCurrentEstimate_ExamBoardGradeLK))
        End If
      End If
      RaisePropertyChanged(NameOf(ExamBoardGradeCurrentEstimate_IsChecked))
      RaisePropertyChanged(NameOf(ExamBoardGradeCurrentEstimate_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(ExamBoardGradeCurrentEstimate_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGradeCurrentEstimate))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode the estimate row is hidden while no estimate grade is set.
            If ExamBoardGradeCurrentEstimate.HasValue = False Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(ExamBoardGradeCurrentEstimate))
      If S = "" Then S = "Enter " & NameOf(ExamBoardGradeCurrentEstimate)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "ExamYear")> Public Property ExamYear As Integer?
    Get
      ' In design mode a sample year of 1 is shown; otherwise the nullable year from the model is
      ' returned, or Nothing.
      If Bootstrapper.isDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ExamYear.HasValue Then
          Return ItemModel.ExamYear
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Integer?)
      ' ExamYear is a plain nullable Integer with no lookup list behind it.
      Dim KeepValue = ItemModel.ExamYear
      If Me.ChangePropertyValue(Of Integer?)(ItemModel.ExamYear, value, NameOf(ExamYear)) Then
        RaisePropertyChanged(NameOf(ExamYear))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Integer?)(NameOf(ExamYear), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamYear_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamYear), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamYear", "Exam Year")
      Return DA_Label
    End Get
  End Property
  Public Property ExamYear_IsChecked As Boolean
    Get
      Return ExamYear.HasValue
    End Get
    Set(value As Boolean)
      ' Unchecking clears the year. Checking sets nothing, because there is no list to pick a
      ' default from, so ExamYear_IsChecked still reads False until a year is entered through
      ' ExamYear. The change events below fire anyway, so a bound checkbox re-reads its state.
      Dim KeepValue = ExamYear.HasValue
      If value = False Then
        ExamYear = Nothing
      Else
      End If
      RaisePropertyChanged(NameOf(ExamYear_IsChecked))
      RaisePropertyChanged(NameOf(ExamYear_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(ExamYear_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property ExamYear_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamYear))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' GetValueOrDefault turns Nothing into 0. In view mode an unset year and a year of 0
            ' both hide the field, while a year such as 2 shows it.
            If ExamYear.GetValueOrDefault() = 0 Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(ExamYear))
      If S = "" Then S = "Enter " & NameOf(ExamYear)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "LearningDuration")> Public Property LearningDuration As Guid?
    Get
      ' LearningDuration follows the same nullable key read as Genre.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.LearningDuration.HasValue Then
          Return ItemModel.LearningDuration
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' As in the other setters, the old value is kept before ChangePropertyValue is called.
      Dim KeepValue = ItemModel.LearningDuration
      If Me.ChangePropertyValue(Of Guid?)(ItemModel.LearningDuration, value, NameOf(LearningDuration)) Then
        RaisePropertyChanged(NameOf(LearningDuration))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of Guid?)(NameOf(LearningDuration), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property LearningDuration_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(LearningDuration), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("LearningDuration", "Learning Duration")
      Return DA_Label
    End Get
  End Property
  Public Property LearningDuration_IsChecked As Boolean
    Get
      Return LearningDuration.HasValue
    End Get
    Set(value As Boolean)
      Dim KeepValue = LearningDuration.HasValue
      If value = False Then
        LearningDuration = Nothing
      Else
        ' Checking picks the first active learning duration, or shows the missing-durations
        ' message when AvailableLearningDurationLK is empty.
        If AvailableLearningDurationLK.Count = 0 Then
          BaseViewModel.DisplayMessage("Select " & LearningDuration_Label, "No 'Learning Durations' found. Please close this form and define at least one 'Learning Duration' in order to select this option")
        Else
          LearningDuration_LearningDurationLK = AvailableLearningDurationLK.Item(0)
          RaisePropertyChanged(NameOf(LearningDuration_LearningDurationLK))
        End If
      End If
      RaisePropertyChanged(NameOf(LearningDuration_IsChecked))
      RaisePropertyChanged(NameOf(LearningDuration_Visible))
      Me.PropertyModified(Of Boolean)(NameOf(LearningDuration_IsChecked), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property LearningDuration_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(LearningDuration))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an unset learning duration is hidden.
            If LearningDuration.HasValue = False Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(LearningDuration))
      If S = "" Then S = "Enter " & NameOf(LearningDuration)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "CurrentlyLearningAt", MaxLength:=100)> Public Property CurrentlyLearningAt As String
    Get
      ' In design mode a literal sample text is returned; without a model the result is Nothing.
      If Bootstrapper.isDesignMode Then Return "(CurrentlyLearningAt Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.CurrentlyLearningAt
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored completely: no change, no modified flags and no
      ' PropertyModified call. An empty string is accepted, so that is the way to clear this
      ' field.
      If value Is Nothing Then Exit Property
      Dim KeepValue = ItemModel.CurrentlyLearningAt
      If Me.ChangePropertyValue(Of String)(ItemModel.CurrentlyLearningAt, value, NameOf(CurrentlyLearningAt)) Then
        RaisePropertyChanged(NameOf(CurrentlyLearningAt))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(CurrentlyLearningAt), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property CurrentlyLearningAt_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(CurrentlyLearningAt), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("CurrentlyLearningAt", "Currently Learning At")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property CurrentlyLearningAt_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(CurrentlyLearningAt))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' Nothing and empty text both compare equal to an empty string in VB, so either one
            ' hides the field in view mode.
            If CurrentlyLearningAt = "" Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(CurrentlyLearningAt))
      If S = "" Then S = "Enter " & NameOf(CurrentlyLearningAt)
      Return S
    End Get
  End Property
  ''' <summary>
  ''' Automatically generated value
  ''' </summary>
  <VSEditor("tblApplicationAuditionItem", "CurrentTeacherName", MaxLength:=100)> Public Property CurrentTeacherName As String
    Get
      ' This getter follows the same string pattern as CurrentlyLearningAt, returning a literal
      ' sample in design mode.
      If Bootstrapper.isDesignMode Then Return "(CurrentTeacherName Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.CurrentTeacherName
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored here too, so the teacher name can only be cleared by
      ' assigning an empty string.
      If value Is Nothing Then Exit Property
      Dim KeepValue = ItemModel.CurrentTeacherName
      If Me.ChangePropertyValue(Of String)(ItemModel.CurrentTeacherName, value, NameOf(CurrentTeacherName)) Then
        RaisePropertyChanged(NameOf(CurrentTeacherName))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Me.Modified = True

      Me.PropertyModified(Of String)(NameOf(CurrentTeacherName), KeepValue, True)
    End Set
  End Property
  Public ReadOnly Property CurrentTeacherName_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(CurrentTeacherName), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("CurrentTeacherName", "Current Teacher Name")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property CurrentTeacherName_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(CurrentTeacherName))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode, a blank or missing teacher name hides the field.
            If CurrentTeacherName = "" Then Return False
            Return True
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
      Dim S As String = UserDefinedToolTip(NameOf(CurrentTeacherName))
      If S = "" Then S = "Enter " & NameOf(CurrentTeacherName)
      Return S
    End Get
  End Property
#End Region
  '-------------------------------------------------------------------------------
  '-------------------------------------------------------------------------------
  '-------------------------------------------------------------------------------
  '-------------------------------------------------------------------------------
  '-------------------------------------------------------------------------------
  Public ReadOnly Property FormWidth() As Integer
    Get
      ' UserGetFormWidth is consulted twice when it returns a positive value. A result of 0 or
      ' below falls back to 800; for example, 1024 gives 1024 and 0 gives 800.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property
  Public ReadOnly Property FormHeight() As Integer
    Get
      ' Same rule as FormWidth, but the fallback height is 300.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 300
    End Get
  End Property
  '-------------------------------------------------------------------------------
  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      ' Returns Nothing instead of failing when no collection is set, which is the normal case for
      ' a standalone item.
      If Me.ParentCollection Is Nothing Then Return Nothing

      Return Me.ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      ' Like ParentRecordCardViewModel, this relays the collection's container and yields Nothing
      ' when there is no collection.
      If Me.ParentCollection Is Nothing Then Return Nothing
      Return Me.ParentCollection.ParentContainerViewModel
    End Get
  End Property
  '-------------------------------------------------------------------------------
  Sub New(ParentCollection As ApplicationAuditionItemViewModelCollection, Attach As Boolean)
    ' ParentCollection is assigned first because the Attach branch below adds this item to that
    ' collection's vmList, which needs a non-Nothing collection. Initialisation runs last, after
    ' the item has been registered.
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then Me.ParentCollection.vmList.Add(Me)
    ViewModelInitialisation()
  End Sub
  '-------------------------------------------------------------------------------
  Private Sub ViewModelInitialisation()
    ' Starts on the first tab and sets the item type description. In design mode the toolbar is
    ' not built.
    SelectedTabIndex = 0
    ItemTypeDsc = "ApplicationAuditionItems"
    '-------------------------------------------------------------------------------
    If Not Bootstrapper.isDesignMode Then Me.DefineMenuToolBar()
  End Sub
  ''' <summary>
  ''' This item has no linked tables to load. GetItem still calls this after assigning the model, so
  ''' code added here runs on every successful fetch.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub
#Region "Linked LookUp Tables"
  ''' <summary>
  ''' Storage for LK items loaded from the parent viewmodel or locally stored
  ''' </summary>
  Private m_GenreLK As List(Of LKGenreViewModel)
  ''' <summary>
  ''' Property to return parent storage (if available) or local storage
  ''' </summary>
  Public Property GenreLK As List(Of LKGenreViewModel)
    Get
      ' When a parent collection exists, its list is returned and m_GenreLK is ignored, so all
      ' items in one collection share a single list. The setter always writes the local field,
      ' which is read back only when ParentCollection is Nothing; that is also the only case in
      ' which GetItem calls LoadLookups.
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.GenreLK
      Else
        Return Me.m_GenreLK
      End If
    End Get
    Set(value As List(Of LKGenreViewModel))
      ' Replacing the list raises a change for Genre, not for GenreLK itself, so bound views
      ' re-evaluate the field.
      If ChangePropertyValue(Of List(Of LKGenreViewModel))(Me.m_GenreLK, value) Then
        RaisePropertyChanged(NameOf(Genre))
      End If
    End Set
  End Property
  ''' <summary>
  ''' Filter a list of Lookup values to return only those currently active
  ''' </summary>
  Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
    Get
      ' GetAvailableLK(Of LKGenreViewModel) gets the first say. Only when it returns Nothing are
      ' archived entries filtered out of GenreLK; for example, A (archived), B and C yield B and
      ' C. With no list at all the result is Nothing, and a new list is built on each read.
      Dim ReturnValue = Me.GetAvailableLK(Of LKGenreViewModel)
      If ReturnValue IsNot Nothing Then Return ReturnValue.ToList
      If GenreLK IsNot Nothing Then
        Return GenreLK.Where(Function(x) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Local subject list, used only when the item has no parent collection.
  ''' </summary>
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      ' Uses the same parent-first storage as GenreLK: all items in a collection share its subject
      ' list.
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.SubjectLK
      Else
        Return Me.m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      If ChangePropertyValue(Of List(Of LKSubjectViewModel))(Me.m_SubjectLK, value) Then
        RaisePropertyChanged(NameOf(Subject))
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
    Get
      ' Filtering works as in AvailableGenreLK: the base result wins, otherwise archived subjects
      ' are dropped from SubjectLK.
      Dim ReturnValue = Me.GetAvailableLK(Of LKSubjectViewModel)
      If ReturnValue IsNot Nothing Then Return ReturnValue.ToList
      If SubjectLK IsNot Nothing Then
        Return SubjectLK.Where(Function(x) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Local exam board list, read back only for items without a parent collection.
  ''' </summary>
  Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
  Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ExamBoardLK
      Else
        Return Me.m_ExamBoardLK
      End If
    End Get
    Set(value As List(Of LKExamBoardViewModel))
      If ChangePropertyValue(Of List(Of LKExamBoardViewModel))(Me.m_ExamBoardLK, value) Then
        RaisePropertyChanged(NameOf(ExamBoard))
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
    Get
      ' Active exam boards: the base result, or ExamBoardLK without archived entries, or Nothing
      ' when neither exists.
      Dim ReturnValue = Me.GetAvailableLK(Of LKExamBoardViewModel)
      If ReturnValue IsNot Nothing Then Return ReturnValue.ToList
      If ExamBoardLK IsNot Nothing Then
        Return ExamBoardLK.Where(Function(x) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' One grade list that serves both the ExamBoardGrade and the ExamBoardGradeCurrentEstimate
  ''' lookups.
  ''' </summary>
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.ExamBoardGradeLK
      Else
        Return Me.m_ExamBoardGradeLK
      End If
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      If ChangePropertyValue(Of List(Of LKExamBoardGradeViewModel))(Me.m_ExamBoardGradeLK, value) Then
        RaisePropertyChanged(NameOf(ExamBoardGrade))
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
    Get
      ' Both grade checkboxes take their default from this filtered list.
      Dim ReturnValue = Me.GetAvailableLK(Of LKExamBoardGradeViewModel)
      If ReturnValue IsNot Nothing Then Return ReturnValue.ToList
      If ExamBoardGradeLK IsNot Nothing Then
        Return ExamBoardGradeLK.Where(Function(x) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
  ''' <summary>
  ''' Local learning duration list, used when no parent collection supplies one.
  ''' </summary>
  Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
  Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.LearningDurationLK
      Else
        Return Me.m_LearningDurationLK
      End If
    End Get
    Set(value As List(Of LKLearningDurationViewModel))
      If ChangePropertyValue(Of List(Of LKLearningDurationViewModel))(Me.m_LearningDurationLK, value) Then
        RaisePropertyChanged(NameOf(LearningDuration))
      End If
    End Set
  End Property
  Public ReadOnly Property AvailableLearningDurationLK() As List(Of LKLearningDurationViewModel)
    Get
      ' Active learning durations, filtered the same way as the other lookups.
      Dim ReturnValue = Me.GetAvailableLK(Of LKLearningDurationViewModel)
      If ReturnValue IsNot Nothing Then Return ReturnValue.ToList
      If LearningDurationLK IsNot Nothing Then
        Return LearningDurationLK.Where(Function(x) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region
#Region "Genre_GenreLK (LKGenre) LookUp"
  ''' <summary>
  ''' Caches the resolved lookup entry for Genre. It is reused while its ID still matches Genre and
  ''' replaced on the next read otherwise.
  ''' </summary>
  Private m_Genre_GenreLK As LKGenreViewModel
  Public Property Genre_GenreLK As LKGenreViewModel
    Get
      ' Resolution order: with no Genre the result is Nothing. A parent record card whose runtime
      ' type is exactly GenreViewModel supplies its own entry, whatever the Genre ID is. A missing
      ' list gives Nothing. Otherwise the cache is checked and, on a mismatch, the list is
      ' searched for the first entry whose ID matches.
      If Me.Genre.HasValue Then
        ' GetType Is compares exact types, so an instance of a class derived from GenreViewModel
        ' does not take this shortcut.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GenreViewModel) Then
          Return (CType(ParentCollection.ParentRecordCardViewModel, GenreViewModel)).LKGenreViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.GenreLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso GenreLK Is Nothing Then
          Return Nothing
        Else
          ' Comparing the ID with Genre is well defined here because Genre has a value on this
          ' path. For example, if the cache holds ID X and Genre is now Y, the cache is cleared
          ' and the search runs. If no entry has ID Y, Nothing is cached and returned.
          If m_Genre_GenreLK Is Nothing OrElse m_Genre_GenreLK.ID <> Genre Then
            m_Genre_GenreLK = Nothing
            ' When a parent exists, both loops search the same list, since GenreLK returns
            ' ParentCollection.GenreLK in that case.
            If ParentCollection IsNot Nothing Then
              For Each LKitem In ParentCollection.GenreLK
                If LKitem.ID = Genre Then
                  m_Genre_GenreLK = LKitem
                  Exit For
                End If
              Next
            Else
              For Each LKitem In GenreLK
                If LKitem.ID = Genre Then
                  m_Genre_GenreLK = LKitem
                  Exit For
                End If
              Next
            End If
          End If
          Return Me.m_Genre_GenreLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKGenreViewModel)
      ' The cache is overwritten first, so assigning Nothing only drops the cache and leaves Genre
      ' unchanged. For a real entry, Genre <> ID yields Nothing when Genre is unset, and If treats
      ' that as False. The separate Genre Is Nothing test is what lets a first selection through.
      Me.m_Genre_GenreLK = value
      If Me.m_Genre_GenreLK IsNot Nothing AndAlso (Genre <> m_Genre_GenreLK.ID OrElse Genre Is Nothing) Then
        Genre = Me.m_Genre_GenreLK.ID
        ' Writing Genre already flagged the model, the item and any attached collection. This line
        ' sets the flag again: on the collection if attached, otherwise on the item.
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property Genre_DisplayName() As String
    Get
      ' Design mode shows a fixed caption. Otherwise this returns the resolved entry's
      ' DisplayName, or Nothing when Genre is unset or not found in the list.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim LocalLK = Genre_GenreLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.DisplayName
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)> Public ReadOnly Property Genre_GenreDsc() As String
    Get
      ' Each read re-runs the Genre_GenreLK resolution, which returns the cached entry without
      ' searching while it still matches.
      If Bootstrapper.isDesignMode Then Return "(GenreDsc Value)"
      Dim LocalLK = Genre_GenreLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.GenreDsc
    End Get
  End Property
  Public ReadOnly Property Genre_GenreDsc_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Genre_GenreDsc), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("GenreDsc", "Genre")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property Genre_GenreDsc_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Genre_GenreDsc))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode this is hidden when the description is empty or when no genre entry
            ' resolves.
            If Genre_GenreDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblGenre", "Archive")> Public ReadOnly Property Genre_Archive() As Boolean
    Get
      ' A missing entry reads as not archived, so an unresolved genre is never reported as
      ' archived.
      If Bootstrapper.isDesignMode Then Return False
      Dim LocalLK = Genre_GenreLK
      If LocalLK Is Nothing Then Return False
      Return LocalLK.Archive
    End Get
  End Property
  Public ReadOnly Property Genre_Archive_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Genre_Archive), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property Genre_Archive_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Genre_Archive))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' Under ShowCheckNone the genre archive flag shows in both modes.
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblGenre", "Position")> Public ReadOnly Property Genre_Position() As Integer
    Get
      ' Nothing on an Integer is 0, so an unresolved genre reports position 0. Design mode shows
      ' 1.
      If Bootstrapper.isDesignMode Then Return 1
      Dim LocalLK = Genre_GenreLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.Position
    End Get
  End Property
  Public ReadOnly Property Genre_Position_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Genre_Position), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Position", "Position")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property Genre_Position_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Genre_Position))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' Comparing with Nothing means comparing with 0, so in view mode a real position of 0
            ' hides the field just as an unresolved lookup does.
            If Genre_Position = Nothing Then Return False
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
#Region "Subject_SubjectLK (LKSubject) LookUp"
  ''' <summary>
  ''' Caches the resolved subject entry, checked against Subject on every read.
  ''' </summary>
  Private m_Subject_SubjectLK As LKSubjectViewModel
  Public Property Subject_SubjectLK As LKSubjectViewModel
    Get
      ' Uses the same resolution scheme as Genre_GenreLK, with SubjectViewModel as the record card
      ' type that can supply its own entry.
      If Me.Subject.HasValue Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(SubjectViewModel) Then
          Return (CType(ParentCollection.ParentRecordCardViewModel, SubjectViewModel)).LKSubjectViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then
          Return Nothing
        Else
          ' On a mismatch the subject list is searched linearly, and the first entry with the
          ' matching ID is cached.
          If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
            m_Subject_SubjectLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each LKitem In ParentCollection.SubjectLK
                If LKitem.ID = Subject Then
                  m_Subject_SubjectLK = LKitem
                  Exit For
                End If
              Next
            Else
              For Each LKitem In SubjectLK
                If LKitem.ID = Subject Then
                  m_Subject_SubjectLK = LKitem
                  Exit For
                End If
              Next
            End If
          End If
          Return Me.m_Subject_SubjectLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKSubjectViewModel)
      ' Assigning Nothing clears only the cache. Subject itself is changed only when a real entry
      ' with a different ID, or a first entry, is assigned.
      Me.m_Subject_SubjectLK = value
      ' As with Genre, the Is Nothing test covers the unset case that the <> comparison cannot
      ' decide.
      If Me.m_Subject_SubjectLK IsNot Nothing AndAlso (Subject <> m_Subject_SubjectLK.ID OrElse Subject Is Nothing) Then
        Subject = Me.m_Subject_SubjectLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property Subject_DisplayName() As String
    Get
      ' Returns the subject entry's DisplayName, or Nothing when no subject resolves.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim LocalLK = Subject_SubjectLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.DisplayName
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)> Public ReadOnly Property Subject_SubjectDsc() As String
    Get
      ' Read through Subject_SubjectLK, so the value is Nothing when the subject is unset or
      ' missing from the list.
      If Bootstrapper.isDesignMode Then Return "(SubjectDsc Value)"
      Dim LocalLK = Subject_SubjectLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.SubjectDsc
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectDsc_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Subject_SubjectDsc), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectDsc_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Subject_SubjectDsc))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            If Subject_SubjectDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblSubject", "SubjectImage")> Public ReadOnly Property Subject_SubjectImage() As Guid?
    Get
      ' The nullable image key comes from the resolved subject and is Nothing when no subject
      ' resolves.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LocalLK = Subject_SubjectLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.SubjectImage
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectImage_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Subject_SubjectImage), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property Subject_SubjectImage_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Subject_SubjectImage))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode, a subject with no image key, or no resolved subject, hides the image
            ' field.
            If Subject_SubjectImage Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblSubject", "Archive")> Public ReadOnly Property Subject_Archive() As Boolean
    Get
      ' An unresolved subject reads as not archived.
      If Bootstrapper.isDesignMode Then Return False
      Dim LocalLK = Subject_SubjectLK
      If LocalLK Is Nothing Then Return False
      Return LocalLK.Archive
    End Get
  End Property
  Public ReadOnly Property Subject_Archive_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(Subject_Archive), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property Subject_Archive_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(Subject_Archive))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
#Region "ExamBoard_ExamBoardLK (LKExamBoard) LookUp"
  Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
  Public Property ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Get
      ' Resolves the exam board the same way, with ExamBoardViewModel as the record card type that
      ' supplies its own entry.
      If Me.ExamBoard.HasValue Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardViewModel) Then
          Return (CType(ParentCollection.ParentRecordCardViewModel, ExamBoardViewModel)).LKExamBoardViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardLK Is Nothing Then
          Return Nothing
        Else
          ' The cached board is kept while its ID matches ExamBoard; otherwise the board list is
          ' searched again.
          If m_ExamBoard_ExamBoardLK Is Nothing OrElse m_ExamBoard_ExamBoardLK.ID <> ExamBoard Then
            m_ExamBoard_ExamBoardLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each LKitem In ParentCollection.ExamBoardLK
                If LKitem.ID = ExamBoard Then
                  m_ExamBoard_ExamBoardLK = LKitem
                  Exit For
                End If
              Next
            Else
              For Each LKitem In ExamBoardLK
                If LKitem.ID = ExamBoard Then
                  m_ExamBoard_ExamBoardLK = LKitem
                  Exit For
                End If
              Next
            End If
          End If
          Return Me.m_ExamBoard_ExamBoardLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKExamBoardViewModel)
      ' As with the other lookups, assigning Nothing only clears the cache.
      Me.m_ExamBoard_ExamBoardLK = value
      ' A first selection gets through because of the Is Nothing test, since <> cannot decide
      ' against an unset key.
      If Me.m_ExamBoard_ExamBoardLK IsNot Nothing AndAlso (ExamBoard <> m_ExamBoard_ExamBoardLK.ID OrElse ExamBoard Is Nothing) Then
        ExamBoard = Me.m_ExamBoard_ExamBoardLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property ExamBoard_DisplayName() As String
    Get
      ' Returns the resolved board's DisplayName, or Nothing when no board resolves.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim LocalLK = ExamBoard_ExamBoardLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.DisplayName
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)> Public ReadOnly Property ExamBoard_ExamBoardName() As String
    Get
      ' The board name is taken from the resolved entry, or Nothing when ExamBoard is unset or
      ' unknown.
      If Bootstrapper.isDesignMode Then Return "(ExamBoardName Value)"
      Dim LocalLK = ExamBoard_ExamBoardLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.ExamBoardName
    End Get
  End Property
  Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoard_ExamBoardName), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoardName", "Exam Board Name")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoard_ExamBoardName_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoard_ExamBoardName))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an empty or unresolved board name is hidden.
            If ExamBoard_ExamBoardName = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoard", "Archive")> Public ReadOnly Property ExamBoard_Archive() As Boolean
    Get
      ' An unresolved board is reported as not archived.
      If Bootstrapper.isDesignMode Then Return False
      Dim LocalLK = ExamBoard_ExamBoardLK
      If LocalLK Is Nothing Then Return False
      Return LocalLK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoard_Archive_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoard_Archive), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoard_Archive_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoard_Archive))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
#Region "ExamBoardGrade_ExamBoardGradeLK (LKExamBoardGrade) LookUp"
  ''' <summary>
  ''' Caches the resolved entry for ExamBoardGrade, separately from the current-estimate cache.
  ''' </summary>
  Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
  Public Property ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Get
      If Me.ExamBoardGrade.HasValue Then
        ' A record card of exactly ExamBoardGradeViewModel supplies its own entry. The
        ' current-estimate lookup makes the same type check, so in that context both grade fields
        ' resolve to the card's grade.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
          Return (CType(ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel)).LKExamBoardGradeViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
          Return Nothing
        Else
          ' When no record card shortcut applies, the shared grade list is searched for the ID in
          ' ExamBoardGrade.
          If m_ExamBoardGrade_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGrade_ExamBoardGradeLK.ID <> ExamBoardGrade Then
            m_ExamBoardGrade_ExamBoardGradeLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each LKitem In ParentCollection.ExamBoardGradeLK
                If LKitem.ID = ExamBoardGrade Then
                  m_ExamBoardGrade_ExamBoardGradeLK = LKitem
                  Exit For
                End If
              Next
            Else
              For Each LKitem In ExamBoardGradeLK
                If LKitem.ID = ExamBoardGrade Then
                  m_ExamBoardGrade_ExamBoardGradeLK = LKitem
                  Exit For
                End If
              Next
            End If
          End If
          Return Me.m_ExamBoardGrade_ExamBoardGradeLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKExamBoardGradeViewModel)
      ' Assigning Nothing leaves ExamBoardGrade as it is; only a real entry writes its ID.
      Me.m_ExamBoardGrade_ExamBoardGradeLK = value
      If Me.m_ExamBoardGrade_ExamBoardGradeLK IsNot Nothing AndAlso (ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID OrElse ExamBoardGrade Is Nothing) Then
        ExamBoardGrade = Me.m_ExamBoardGrade_ExamBoardGradeLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property ExamBoardGrade_DisplayName() As String
    Get
      ' Returns the resolved grade's DisplayName, or Nothing.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim LocalLK = ExamBoardGrade_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.DisplayName
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)> Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc() As String
    Get
      ' The grade description is taken from the resolved entry.
      If Bootstrapper.isDesignMode Then Return "(ExamBoardGradeDsc Value)"
      Dim LocalLK = ExamBoardGrade_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.ExamBoardGradeDsc
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGrade_ExamBoardGradeDsc), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGrade_ExamBoardGradeDsc))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an empty or unresolved grade description is hidden.
            If ExamBoardGrade_ExamBoardGradeDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoard")> Public ReadOnly Property ExamBoardGrade_ExamBoard() As Guid
    Get
      ' This is a non-nullable Guid, so an unresolved grade yields the Guid default value rather
      ' than Nothing. Otherwise the grade entry's ExamBoard key is returned.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LocalLK = ExamBoardGrade_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.ExamBoard
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGrade_ExamBoard), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGrade_ExamBoard))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "Archive")> Public ReadOnly Property ExamBoardGrade_Archive() As Boolean
    Get
      ' An unresolved grade reads as not archived.
      If Bootstrapper.isDesignMode Then Return False
      Dim LocalLK = ExamBoardGrade_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return False
      Return LocalLK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_Archive_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGrade_Archive), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoardGrade_Archive_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGrade_Archive))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
#Region "ExamBoardGradeCurrentEstimate_ExamBoardGradeLK (LKExamBoardGrade) LookUp"
  ''' <summary>
  ''' A separate cache from m_ExamBoardGrade_ExamBoardGradeLK, so the two grade fields can resolve
  ''' to different entries of the same list.
  ''' </summary>
  Private m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
  Public Property ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Get
      If Me.ExamBoardGradeCurrentEstimate.HasValue Then
        ' The record card shortcut uses the same type test as ExamBoardGrade_ExamBoardGradeLK.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
          Return (CType(ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel)).LKExamBoardGradeViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
          Return Nothing
        Else
          ' The cache is checked against ExamBoardGradeCurrentEstimate, not ExamBoardGrade, so the
          ' two fields do not disturb each other's cache.
          If m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID <> ExamBoardGradeCurrentEstimate Then
            m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each LKitem In ParentCollection.ExamBoardGradeLK
                If LKitem.ID = ExamBoardGradeCurrentEstimate Then
                  m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = LKitem
                  Exit For
                End If
              Next
            Else
              For Each LKitem In ExamBoardGradeLK
                If LKitem.ID = ExamBoardGradeCurrentEstimate Then
                  m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = LKitem
                  Exit For
                End If
              Next
            End If
          End If
          Return Me.m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKExamBoardGradeViewModel)
      ' Assigning Nothing drops only the cache; the estimate key is unchanged.
      Me.m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = value
      ' The Is Nothing test lets a first estimate be chosen when the key is still unset.
      If Me.m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK IsNot Nothing AndAlso (ExamBoardGradeCurrentEstimate <> m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID OrElse ExamBoardGradeCurrentEstimate Is Nothing) Then
        ExamBoardGradeCurrentEstimate = Me.m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_DisplayName() As String
    Get
      ' Returns the estimate grade's DisplayName, or Nothing when no estimate resolves.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim LocalLK = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.DisplayName
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)> Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc() As String
    Get
      ' The estimate's grade description is read from its own resolved entry.
      If Bootstrapper.isDesignMode Then Return "(ExamBoardGradeDsc Value)"
      Dim LocalLK = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.ExamBoardGradeDsc
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an empty or unresolved estimate description is hidden.
            If ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "ExamBoard")> Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard() As Guid
    Get
      ' The non-nullable board key of the estimate grade; it is the Guid default when nothing
      ' resolves.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LocalLK = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.ExamBoard
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGradeCurrentEstimate_ExamBoard), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGradeCurrentEstimate_ExamBoard))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblExamBoardGrade", "Archive")> Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive() As Boolean
    Get
      ' An unresolved estimate grade reads as not archived.
      If Bootstrapper.isDesignMode Then Return False
      Dim LocalLK = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
      If LocalLK Is Nothing Then Return False
      Return LocalLK.Archive
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(ExamBoardGradeCurrentEstimate_Archive), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ExamBoardGradeCurrentEstimate_Archive))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
#Region "LearningDuration_LearningDurationLK (LKLearningDuration) LookUp"
  ''' <summary>
  ''' Caches the resolved learning duration entry.
  ''' </summary>
  Private m_LearningDuration_LearningDurationLK As LKLearningDurationViewModel
  Public Property LearningDuration_LearningDurationLK As LKLearningDurationViewModel
    Get
      ' Uses the same resolution as the other lookups, with LearningDurationViewModel as the
      ' record card type that supplies its own entry.
      If Me.LearningDuration.HasValue Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LearningDurationViewModel) Then
          Return (CType(ParentCollection.ParentRecordCardViewModel, LearningDurationViewModel)).LKLearningDurationViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.LearningDurationLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso LearningDurationLK Is Nothing Then
          Return Nothing
        Else
          ' On a mismatch the learning duration list is searched for the first entry with the
          ' current ID.
          If m_LearningDuration_LearningDurationLK Is Nothing OrElse m_LearningDuration_LearningDurationLK.ID <> LearningDuration Then
            m_LearningDuration_LearningDurationLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each LKitem In ParentCollection.LearningDurationLK
                If LKitem.ID = LearningDuration Then
                  m_LearningDuration_LearningDurationLK = LKitem
                  Exit For
                End If
              Next
            Else
              For Each LKitem In LearningDurationLK
                If LKitem.ID = LearningDuration Then
                  m_LearningDuration_LearningDurationLK = LKitem
                  Exit For
                End If
              Next
            End If
          End If
          Return Me.m_LearningDuration_LearningDurationLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKLearningDurationViewModel)
      ' Assigning Nothing leaves LearningDuration unchanged and only clears the cache.
      Me.m_LearningDuration_LearningDurationLK = value
      ' The Is Nothing test lets a first duration be chosen when the key is unset.
      If Me.m_LearningDuration_LearningDurationLK IsNot Nothing AndAlso (LearningDuration <> m_LearningDuration_LearningDurationLK.ID OrElse LearningDuration Is Nothing) Then
        LearningDuration = Me.m_LearningDuration_LearningDurationLK.ID
        If Me.Attached Then ParentCollection.Modified = True Else Me.Modified = True
      End If
    End Set
  End Property
  Public ReadOnly Property LearningDuration_DisplayName() As String
    Get
      ' Returns the resolved duration's DisplayName, or Nothing.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Dim LocalLK = LearningDuration_LearningDurationLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.DisplayName
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblLearningDuration", "LearningDurationDsc", MaxLength:=30)> Public ReadOnly Property LearningDuration_LearningDurationDsc() As String
    Get
      ' The description is taken from the resolved duration entry.
      If Bootstrapper.isDesignMode Then Return "(LearningDurationDsc Value)"
      Dim LocalLK = LearningDuration_LearningDurationLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.LearningDurationDsc
    End Get
  End Property
  Public ReadOnly Property LearningDuration_LearningDurationDsc_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(LearningDuration_LearningDurationDsc), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("LearningDurationDsc", "Learning Duration")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property LearningDuration_LearningDurationDsc_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(LearningDuration_LearningDurationDsc))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an empty or unresolved duration description is hidden.
            If LearningDuration_LearningDurationDsc = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblLearningDuration", "Position")> Public ReadOnly Property LearningDuration_Position() As Integer
    Get
      ' An unresolved duration gives 0, because Nothing on an Integer is 0. Design mode shows 1.
      If Bootstrapper.isDesignMode Then Return 1
      Dim LocalLK = LearningDuration_LearningDurationLK
      If LocalLK Is Nothing Then Return Nothing
      Return LocalLK.Position
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Position_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(LearningDuration_Position), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Position", "Position")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Position_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(LearningDuration_Position))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
            ' A position of 0 and an unresolved duration both hide the field in view mode.
            If LearningDuration_Position = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  '-------------------------------------------------------------------------------
  ''' <summary>
  ''' Look up 
  ''' </summary>
  <VSEditor("tblLearningDuration", "Archive")> Public ReadOnly Property LearningDuration_Archive() As Boolean
    Get
      ' An unresolved duration reads as not archived.
      If Bootstrapper.isDesignMode Then Return False
      Dim LocalLK = LearningDuration_LearningDurationLK
      If LocalLK Is Nothing Then Return False
      Return LocalLK.Archive
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Archive_Label As String
    Get
      Dim DA_Label As String = ""
      If UserGetLabelDsc(NameOf(LearningDuration_Archive), DA_Label) = False Then DA_Label = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return DA_Label
    End Get
  End Property
  Public ReadOnly Property LearningDuration_Archive_Visible() As Boolean
    Get
      Dim DSC As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(LearningDuration_Archive))

      Select Case DSC
        Case TortenixCoreEnums.CheckVisibilityEnum.HideCheckInUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckInUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowCheckNone
          If ViewMode = ViewModeEnum.ViewMode Then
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
  ''' Builds a new item attached to a new collection, which adds it to that collection's vmList, and
  ''' then gives it a newly constructed model. Each read builds a new instance.
  ''' </summary>
  Public Shared ReadOnly Property ApplicationAuditionItemViewModel_DesignMode() As ApplicationAuditionItemViewModel
    Get
      Dim DesignViewModel As New ApplicationAuditionItemViewModel(New ApplicationAuditionItemViewModelCollection, True)
      '-----------------------------------------------------------------------------------
      Dim designItemModel As New ApplicationAuditionItemModel
      ' Writes the base slot directly; this is the same storage that ItemModel reads.
      DesignViewModel.ItemModelBase = designItemModel
      Return DesignViewModel
    End Get
  End Property
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' Stores the ID on the item, then defers to the parameterless overload, which reads Me.ID.
    Me.ID = ID
    Dim ReturnValue As ServerReplyContext = Await GetItem(IncludeDependantsMask)
    Return ReturnValue
  End Function
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
    ' The mask is stored on the item before anything else runs.
    Me.IncludeDependantsMask = IncludeDependantsMask
    '----------------------------------------------------------------------------------------------------------------------------------------
    If UpdateRequired() = False Then
      ' When UpdateRequired reports no need, a new ServerReplyContext is returned without a server
      ' call, and the current model stays in place.
      Return New ServerReplyContext
    End If
    ' A standalone item loads its own lookup lists; an item in a collection uses the collection's
    ' lists through the lookup properties. LoadLookups always returns True, so LookupsLoaded ends
    ' up True in this case.
    If ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookups()

    ' BeforeGetItem runs before the proxy is called, so its hook sees the old model.
    Me.BeforeGetItem()
    Dim DataProxy As New ApplicationAuditionItemProxy
    ' Fetches the model for Me.ID through the data proxy.
    Dim Reply As ServerModelReplyContext(Of ApplicationAuditionItemModel) = Await DataProxy.GetApplicationAuditionItemAsync(Me.ID, False)
    If Reply.Success Then
      ' A successful reply with no model is turned into a failure with a not-found message that
      ' includes the ID, so callers only need to check Success.
      If Reply.Model Is Nothing Then
        Reply.ResultInformation = ""
        Reply.Success = False
        Reply.ErrorContext = New ErrorContext(String.Format("ApplicationAuditionItem with ID {0} not found", Me.ID), "", "")
        Return Reply.ToServerReplyContext
      End If
      '-------------------------------------------------------------------------------------------------------
      Me.ItemModel = Reply.Model
      '-------------------------------------------------------------------------------------------------------
      LoadLinkedTables()
      ' The model is assigned and linked tables loaded before AfterGetItem, so that hook sees the
      ' new data; notifications follow.
      AfterGetItem()
      RaisePropertyChanged("")
      ' Cleared last, so flags raised during loading do not leave a freshly fetched item marked as
      ' modified. A failed reply skips this block and leaves both the model and the flag
      ' unchanged.
      Modified = False
    End If
    Return Reply.ToServerReplyContext
  End Function
  ''' <summary>
  ''' Save has four gated steps: OKToSave, BeforeUpdateUserCode, the proxy update and
  ''' AfterUpdateUserCode. The first failed reply is returned at once, and Modified is cleared only
  ''' when all four succeed; a failed update, for example, leaves the item marked as modified.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' -----------------------------------------------------------------------------------------------------------------------
    Dim ReplyContext As ServerReplyContext = Me.OKToSave
    ' -----------------------------------------------------------------------------------------------------------------------
    If ReplyContext.Success = False Then Return ReplyContext
    ReplyContext = Await Me.BeforeUpdateUserCode
    If ReplyContext.Success = False Then Return ReplyContext
    '-------------------------------------------------------------------------
    Dim DataProxy As New ApplicationAuditionItemProxy
    ' ItemModel is sent as it stands, so changes made in BeforeUpdateUserCode are included in the
    ' update.
    ReplyContext = Await DataProxy.UpdateApplicationAuditionItemAsync(ItemModel, False)
    If ReplyContext.Success = False Then Return ReplyContext
    '----------------------------------------------------------------------------------------------------------
    ReplyContext = Await AfterUpdateUserCode()
    ' A failure in AfterUpdateUserCode also keeps Modified set, even though the server update has
    ' already succeeded.
    If ReplyContext.Success = False Then Return ReplyContext
    Modified = False
    '-------------------------------------------------------------------------
    Return ReplyContext
  End Function
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' The flag is set before the first Await. A second call that arrives while loading is under
    ' way therefore returns True at once, even though the lists are not yet filled.
    If Me.LookupsLoaded = True Then Return True
    Me.LookupsLoaded = True
    '--------------------------------    
    Dim GenreDataProxy As New GenreProxy
    ' ConfigureAwait(False) lets the rest of the method resume without the captured
    ' synchronization context. The following assignments and notifications may therefore run on a
    ' thread-pool thread.
    Dim FGenre As ServerLKModelListReplyContext(Of LKGenreModel) = Await GenreDataProxy.GenreLookupAsync("", False).ConfigureAwait(False)
    Dim LKGenreViewModelList As New List(Of LKGenreViewModel)
    ' On failure an empty list is stored instead of Nothing. AvailableGenreLK then returns an
    ' empty list, and Genre_IsChecked shows its no-entries message.
    If FGenre.Success = True Then
      Dim LKGenreViewModel As LKGenreViewModel
      For Each LKitem In FGenre.ModelList
        ' Each server model is wrapped in a new LK view model. List order follows ModelList, and
        ' that order decides which entry the _IsChecked setters choose as the default.
        LKGenreViewModel = New LKGenreViewModel
        LKGenreViewModel.LKGenreModel = LKitem
        LKGenreViewModelList.Add(LKGenreViewModel)
      Next
      ' Assigned through GenreLK, which writes the local field and raises a change for Genre.
      Me.GenreLK = LKGenreViewModelList
    Else
      Me.GenreLK = New List(Of LKGenreViewModel)
    End If
    ' Notifies the filtered list and the display name so that bound lists and captions refresh.
    Me.RaisePropertyChanged("AvailableGenreLK")
    Me.RaisePropertyChanged("Genre_DisplayName")
    Me.RaisePropertyChanged("Genre_DisplayName")
    '--------------------------------    
    Dim SubjectDataProxy As New SubjectProxy
    ' Subjects are loaded next, after the genre request has completed; the five requests run one
    ' after another.
    Dim FSubject As ServerLKModelListReplyContext(Of LKSubjectModel) = Await SubjectDataProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
    Dim LKSubjectViewModelList As New List(Of LKSubjectViewModel)
    If FSubject.Success = True Then
      Dim LKSubjectViewModel As LKSubjectViewModel
      For Each LKitem In FSubject.ModelList
        LKSubjectViewModel = New LKSubjectViewModel
        LKSubjectViewModel.LKSubjectModel = LKitem
        LKSubjectViewModelList.Add(LKSubjectViewModel)
      Next
      ' Stored through SubjectLK; an empty list is stored instead when the request failed.
      Me.SubjectLK = LKSubjectViewModelList
    Else
      Me.SubjectLK = New List(Of LKSubjectViewModel)
    End If
    Me.RaisePropertyChanged("AvailableSubjectLK")
    Me.RaisePropertyChanged("Subject_DisplayName")
    Me.RaisePropertyChanged("Subject_DisplayName")
    '--------------------------------    
    Dim ExamBoardDataProxy As New ExamBoardProxy
    ' Exam boards are loaded with the same wrap-and-store steps as the genre and subject lists.
    Dim FExamBoard As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await ExamBoardDataProxy.ExamBoardLookupAsync("", False).ConfigureAwait(False)
    Dim LKExamBoardViewModelList As New List(Of LKExamBoardViewModel)
    If FExamBoard.Success = True Then
      Dim LKExamBoardViewModel As LKExamBoardViewModel
      For Each LKitem In FExamBoard.ModelList
        LKExamBoardViewModel = New LKExamBoardViewModel
        LKExamBoardViewModel.LKExamBoardModel = LKitem
        LKExamBoardViewModelList.Add(LKExamBoardViewModel)
      Next
      Me.ExamBoardLK = LKExamBoardViewModelList
    Else
      Me.ExamBoardLK = New List(Of LKExamBoardViewModel)
    End If
    Me.RaisePropertyChanged("AvailableExamBoardLK")
    Me.RaisePropertyChanged("ExamBoard_DisplayName")
    Me.RaisePropertyChanged("ExamBoard_DisplayName")
    '--------------------------------    
    Dim ExamBoardGradeDataProxy As New ExamBoardGradeProxy
    ' This one grade list feeds both ExamBoardGrade and ExamBoardGradeCurrentEstimate.
    Dim FExamBoardGrade As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await ExamBoardGradeDataProxy.ExamBoardGradeLookupAsync("", False).ConfigureAwait(False)
    Dim LKExamBoardGradeViewModelList As New List(Of LKExamBoardGradeViewModel)
    If FExamBoardGrade.Success = True Then
      Dim LKExamBoardGradeViewModel As LKExamBoardGradeViewModel
      For Each LKitem In FExamBoardGrade.ModelList
        LKExamBoardGradeViewModel = New LKExamBoardGradeViewModel
        LKExamBoardGradeViewModel.LKExamBoardGradeModel = LKitem
        LKExamBoardGradeViewModelList.Add(LKExamBoardGradeViewModel)
      Next
      Me.ExamBoardGradeLK = LKExamBoardGradeViewModelList
    Else
      Me.ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
    End If
    Me.RaisePropertyChanged("AvailableExamBoardGradeLK")
    Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")
    Me.RaisePropertyChanged("ExamBoardGrade_DisplayName")
    ' Both grade fields draw on this list, so the current-estimate caption is refreshed as well.
    Me.RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")
    '--------------------------------    
    Dim LearningDurationDataProxy As New LearningDurationProxy
    ' Learning durations are loaded last.
    Dim FLearningDuration As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await LearningDurationDataProxy.LearningDurationLookupAsync("", False).ConfigureAwait(False)
    Dim LKLearningDurationViewModelList As New List(Of LKLearningDurationViewModel)
    If FLearningDuration.Success = True Then
      Dim LKLearningDurationViewModel As LKLearningDurationViewModel
      For Each LKitem In FLearningDuration.ModelList
        LKLearningDurationViewModel = New LKLearningDurationViewModel
        LKLearningDurationViewModel.LKLearningDurationModel = LKitem
        LKLearningDurationViewModelList.Add(LKLearningDurationViewModel)
      Next
      Me.LearningDurationLK = LKLearningDurationViewModelList
    Else
      Me.LearningDurationLK = New List(Of LKLearningDurationViewModel)
    End If
    Me.RaisePropertyChanged("AvailableLearningDurationLK")
    Me.RaisePropertyChanged("LearningDuration_DisplayName")
    Me.RaisePropertyChanged("LearningDuration_DisplayName")
    ' Reaching this point reports success even when some requests failed; those lookups simply
    ' have empty lists.
    Return True
  End Function
End Class
