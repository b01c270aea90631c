' Presents one audition item record to a bound UI by wrapping an AuditionItemModel held in the
' base class's ItemModelBase. Every data field has the same shape. The getter reads the loaded
' model, or the lookup row when no model is loaded. The setter writes the model, flags this item
' and its parent collection as modified, and reports the old value up to the parent record card.
' Each field also has _Label, _Visible and _ToolTip companions that ask user-code hooks first and
' then fall back to built-in text or rules. The item owns a child collection of time slot view
' models, and loading and saving go through AuditionItemProxy, with a sync call after a successful
' save.
Option Strict Off
Option Explicit On
Option Infer On

Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy


Public Partial Class AuditionItemViewModel 
Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel 

''' <summary>
''' Backing field for ParentCollection. It is Nothing when the item is used on its own, and both
''' AuditionLK and the lookup loading in GetItem depend on that case.
''' </summary>
Private m_ParentCollection As AuditionItemViewModelCollection
Public Property ParentCollection As AuditionItemViewModelCollection
  Get
    Return m_ParentCollection
  End Get
  Set
    ' The base ParentListCollection is updated only inside this branch, so it follows this field
    ' only when ChangePropertyValue reports a change.
    If ChangePropertyValue(m_ParentCollection, Value, "") Then
      RaisePropertyChanged("ParentCollection")
      MyBase.ParentListCollection = Value
    End If
  End Set
End Property

''' <summary>
''' Typed view of ItemModelBase. The CType cast throws if the base holds some other model type. It
''' yields Nothing when no model is loaded, which sends the field getters to their lookup branch.
''' </summary>
Public Property ItemModel As Tortenix.Models.AuditionItemModel
  Get
    Return CType(ItemModelBase, Tortenix.Models.AuditionItemModel)
  End Get
  Set
    ItemModelBase = Value
  End Set
End Property

''' <summary>
''' Field getters share one order: design mode returns a fixed value without touching any model,
''' then the loaded ItemModel is used, then the lookup view model, and finally Nothing, which
''' becomes the type's default value.
''' </summary>
<VSEditor("tblAuditionItem", "AuditionItem")>
Public Property AuditionItem As System.Guid
  Get
    If Bootstrapper.IsDesignMode Then
      Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.AuditionItem
    ElseIf LKAuditionItemViewModel IsNot Nothing
      ' The lookup row holds this key under "ID", not under the property name as the other fields
      ' do.
      Return LKAuditionItemViewModel.GetValue(Of System.Guid)("ID")
    End If
    Return Nothing
  End Get
  Set
    ' The old value is read before ChangePropertyValue runs so PropertyModified below can report
    ' what the field held before the change. Reading ItemModel here also means a setter called
    ' with no model loaded fails at this line.
    Dim OldValue As System.Guid = ItemModel.AuditionItem
    If ChangePropertyValue(ItemModel.AuditionItem, Value, "AuditionItem") Then
      RaisePropertyChanged("AuditionItem")
    End If
    ' These four steps run even when ChangePropertyValue reports no change. Assigning the current
    ' value still marks the model and this item as modified, and the parent collection too when
    ' the item is attached.
    ItemModel.MarkAsModified()
    ' Only an attached item touches its parent collection's flag; a detached item sets only its
    ' own Modified.
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("AuditionItem", OldValue)
  End Set
End Property

Public ReadOnly Property AuditionItem_Label As String
  Get
    ' UserDsc is handed to UserGetLabelDsc. When the hook returns True, the string left in UserDsc
    ' is the label. Otherwise EnsembleViewModel.GetTextString is asked with the field key and a
    ' spaced caption.
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("AuditionItem", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("AuditionItem", "Audition Item")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property AuditionItem_Visible As Boolean
  Get
    ' The user-code hook decides first. Only its Default answer falls through to the view-mode
    ' rules, and any other value reaches the final Return False.
    Select Case UserCodeCheckVisibility("AuditionItem")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        ' For this field the Edit branch and every other view mode both return True, so under the
        ' Default answer it is always visible.
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property AuditionItem_ToolTip As String
  Get
    Dim UserDsc As String
    ' In Visual Basic a Nothing string also compares equal to "", so a missing user tooltip and an
    ' empty one both fall back to the built-in "Enter" text.
    UserDsc = UserDefinedToolTip("AuditionItem")
    If UserDsc = "" Then
      UserDsc = "Enter AuditionItem"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Same getter order as AuditionItem, except that the lookup row is read under the property's own
''' key. The attribute carries a MaxLength of 50.
''' </summary>
<VSEditor("tblAuditionItem", "AuditionItemDsc", MaxLength:=50)>
Public Property AuditionItemDsc As String
  Get
    If Bootstrapper.IsDesignMode Then
      Return "(AuditionItemDsc Value)"
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.AuditionItemDsc
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of String)("AuditionItemDsc")
    End If
    Return Nothing
  End Get
  Set
    ' A Nothing assignment is ignored entirely, with no model change, no modified flags and no
    ' notification, so the stored text stays as it was.
    If Value Is Nothing Then
      Exit Property
    End If
    Dim OldValue As String = ItemModel.AuditionItemDsc
    If ChangePropertyValue(ItemModel.AuditionItemDsc, Value, "AuditionItemDsc") Then
      RaisePropertyChanged("AuditionItemDsc")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("AuditionItemDsc", OldValue)
  End Set
End Property

Public ReadOnly Property AuditionItemDsc_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("AuditionItemDsc", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("AuditionItemDsc", "Audition Item")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property AuditionItemDsc_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AuditionItemDsc")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            ' In Edit mode an empty description hides the field. For example, with the hook
            ' answering Default, ViewMode Edit and AuditionItemDsc "", the result is False. The
            ' same empty value in any other view mode gives True. Nothing counts as empty here
            ' too.
            If AuditionItemDsc = "" Then Return False
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property AuditionItemDsc_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("AuditionItemDsc")
    If UserDsc = "" Then
      UserDsc = "Enter AuditionItemDsc"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Unlike AuditionItem, this field's lookup fallback reads the row under the property's own name.
''' </summary>
<VSEditor("tblAuditionItem", "Audition")>
Public Property Audition As System.Guid
  Get
    If Bootstrapper.IsDesignMode Then
      Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.Audition
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of System.Guid)("Audition")
    End If
    Return Nothing
  End Get
  Set
    ' There is no Nothing check here as in the string setters, because a Guid argument always
    ' carries a value.
    Dim OldValue As System.Guid = ItemModel.Audition
    If ChangePropertyValue(ItemModel.Audition, Value, "Audition") Then
      RaisePropertyChanged("Audition")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("Audition", OldValue)
  End Set
End Property

Public ReadOnly Property Audition_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("Audition", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("Audition", "Audition")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property Audition_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Audition")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property Audition_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("Audition")
    If UserDsc = "" Then
      UserDsc = "Enter Audition"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Design mode shows 1 for Position. With no model and no lookup row, the final Return Nothing
''' yields 0 for an Integer.
''' </summary>
<VSEditor("tblAuditionItem", "Position")>
Public Property Position As Integer
  Get
    If Bootstrapper.IsDesignMode Then
      Return 1
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.Position
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Integer)("Position")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Integer = ItemModel.Position
    If ChangePropertyValue(ItemModel.Position, Value, "Position") Then
      RaisePropertyChanged("Position")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("Position", OldValue)
  End Set
End Property

Public ReadOnly Property Position_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("Position", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("Position", "Position")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property Position_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Position")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            ' In Edit mode a Position of 0 hides the field, and 0 is also what the getter yields
            ' when neither a model nor a lookup row is present.
            If Position = 0 Then Return False
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property Position_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("Position")
    If UserDsc = "" Then
      UserDsc = "Enter Position"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' The attribute gives this text field a MaxLength of 512. The getter and the setter, which ignores
''' Nothing, follow AuditionItemDsc.
''' </summary>
<VSEditor("tblAuditionItem", "AuditionItemInstructions", MaxLength:=512)>
Public Property AuditionItemInstructions As String
  Get
    If Bootstrapper.IsDesignMode Then
      Return "(AuditionItemInstructions Value)"
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.AuditionItemInstructions
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of String)("AuditionItemInstructions")
    End If
    Return Nothing
  End Get
  Set
    If Value Is Nothing Then
      Exit Property
    End If
    Dim OldValue As String = ItemModel.AuditionItemInstructions
    If ChangePropertyValue(ItemModel.AuditionItemInstructions, Value, "AuditionItemInstructions") Then
      RaisePropertyChanged("AuditionItemInstructions")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("AuditionItemInstructions", OldValue)
  End Set
End Property

Public ReadOnly Property AuditionItemInstructions_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("AuditionItemInstructions", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("AuditionItemInstructions", "Audition Item Instructions")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property AuditionItemInstructions_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("AuditionItemInstructions")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            ' As with the description, Edit mode hides the instructions when they are empty or
            ' Nothing, and other view modes show them.
            If AuditionItemInstructions = "" Then Return False
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property AuditionItemInstructions_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("AuditionItemInstructions")
    If UserDsc = "" Then
      UserDsc = "Enter AuditionItemInstructions"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' For Boolean fields design mode returns Nothing, which Visual Basic converts to False, so
''' designer previews show every flag unchecked.
''' </summary>
<VSEditor("tblAuditionItem", "Mandatory")>
Public Property Mandatory As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.Mandatory
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("Mandatory")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.Mandatory
    If ChangePropertyValue(ItemModel.Mandatory, Value, "Mandatory") Then
      RaisePropertyChanged("Mandatory")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("Mandatory", OldValue)
  End Set
End Property

Public ReadOnly Property Mandatory_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("Mandatory", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("Mandatory", "Mandatory")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property Mandatory_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Mandatory")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property Mandatory_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("Mandatory")
    If UserDsc = "" Then
      UserDsc = "Enter Mandatory"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' This flag follows the Mandatory pattern exactly: design mode gives False, the lookup key equals
''' the property name, and the field is visible in every view mode under the Default answer.
''' </summary>
<VSEditor("tblAuditionItem", "RequestGenre")>
Public Property RequestGenre As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestGenre
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestGenre")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestGenre
    If ChangePropertyValue(ItemModel.RequestGenre, Value, "RequestGenre") Then
      RaisePropertyChanged("RequestGenre")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestGenre", OldValue)
  End Set
End Property

Public ReadOnly Property RequestGenre_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestGenre", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestGenre", "Request Genre")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestGenre_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestGenre")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            ' Unlike AuditionItemDsc and Position, no value check applies in Edit mode, so a flag
            ' holding False is still shown.
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestGenre_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestGenre")
    If UserDsc = "" Then
      UserDsc = "Enter RequestGenre"
    End If
    Return UserDsc
  End Get
End Property

<VSEditor("tblAuditionItem", "RequestSubject")>
Public Property RequestSubject As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestSubject
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestSubject")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestSubject
    If ChangePropertyValue(ItemModel.RequestSubject, Value, "RequestSubject") Then
      RaisePropertyChanged("RequestSubject")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestSubject", OldValue)
  End Set
End Property

Public ReadOnly Property RequestSubject_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestSubject", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestSubject", "Request Subject")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestSubject_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestSubject")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestSubject_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestSubject")
    If UserDsc = "" Then
      UserDsc = "Enter RequestSubject"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Stored, looked up and synced as a Boolean under the key "RequestSubjectLearningDuration", like
''' the other Request flags.
''' </summary>
<VSEditor("tblAuditionItem", "RequestSubjectLearningDuration")>
Public Property RequestSubjectLearningDuration As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestSubjectLearningDuration
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestSubjectLearningDuration")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestSubjectLearningDuration
    If ChangePropertyValue(ItemModel.RequestSubjectLearningDuration, Value, "RequestSubjectLearningDuration") Then
      RaisePropertyChanged("RequestSubjectLearningDuration")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestSubjectLearningDuration", OldValue)
  End Set
End Property

Public ReadOnly Property RequestSubjectLearningDuration_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestSubjectLearningDuration", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestSubjectLearningDuration", "Request Subject Learning Duration")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestSubjectLearningDuration_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestSubjectLearningDuration")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestSubjectLearningDuration_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestSubjectLearningDuration")
    If UserDsc = "" Then
      UserDsc = "Enter RequestSubjectLearningDuration"
    End If
    Return UserDsc
  End Get
End Property

<VSEditor("tblAuditionItem", "RequestExam")>
Public Property RequestExam As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestExam
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestExam")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestExam
    If ChangePropertyValue(ItemModel.RequestExam, Value, "RequestExam") Then
      RaisePropertyChanged("RequestExam")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestExam", OldValue)
  End Set
End Property

Public ReadOnly Property RequestExam_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestExam", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestExam", "Request Exam")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestExam_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestExam")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestExam_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestExam")
    If UserDsc = "" Then
      UserDsc = "Enter RequestExam"
    End If
    Return UserDsc
  End Get
End Property

<VSEditor("tblAuditionItem", "RequestLearningAt")>
Public Property RequestLearningAt As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestLearningAt
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestLearningAt")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestLearningAt
    If ChangePropertyValue(ItemModel.RequestLearningAt, Value, "RequestLearningAt") Then
      RaisePropertyChanged("RequestLearningAt")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestLearningAt", OldValue)
  End Set
End Property

Public ReadOnly Property RequestLearningAt_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestLearningAt", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestLearningAt", "Request Learning At")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestLearningAt_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestLearningAt")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestLearningAt_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestLearningAt")
    If UserDsc = "" Then
      UserDsc = "Enter RequestLearningAt"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' A separate stored flag. Setting it does not change RequestLearningAt, and each setter reports
''' only its own old value to the record card.
''' </summary>
<VSEditor("tblAuditionItem", "RequestLearningAtMandatory")>
Public Property RequestLearningAtMandatory As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestLearningAtMandatory
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestLearningAtMandatory")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestLearningAtMandatory
    If ChangePropertyValue(ItemModel.RequestLearningAtMandatory, Value, "RequestLearningAtMandatory") Then
      RaisePropertyChanged("RequestLearningAtMandatory")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestLearningAtMandatory", OldValue)
  End Set
End Property

Public ReadOnly Property RequestLearningAtMandatory_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestLearningAtMandatory", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestLearningAtMandatory", "Request Learning At Mandatory")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestLearningAtMandatory_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestLearningAtMandatory")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestLearningAtMandatory_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestLearningAtMandatory")
    If UserDsc = "" Then
      UserDsc = "Enter RequestLearningAtMandatory"
    End If
    Return UserDsc
  End Get
End Property

<VSEditor("tblAuditionItem", "RequestTeacherName")>
Public Property RequestTeacherName As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestTeacherName
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestTeacherName")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestTeacherName
    If ChangePropertyValue(ItemModel.RequestTeacherName, Value, "RequestTeacherName") Then
      RaisePropertyChanged("RequestTeacherName")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestTeacherName", OldValue)
  End Set
End Property

Public ReadOnly Property RequestTeacherName_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestTeacherName", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestTeacherName", "Request Teacher Name")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestTeacherName_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestTeacherName")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestTeacherName_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestTeacherName")
    If UserDsc = "" Then
      UserDsc = "Enter RequestTeacherName"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Independent of RequestTeacherName in this class; neither setter reads or adjusts the other.
''' </summary>
<VSEditor("tblAuditionItem", "RequestTeacherNameMandatory")>
Public Property RequestTeacherNameMandatory As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestTeacherNameMandatory
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestTeacherNameMandatory")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestTeacherNameMandatory
    If ChangePropertyValue(ItemModel.RequestTeacherNameMandatory, Value, "RequestTeacherNameMandatory") Then
      RaisePropertyChanged("RequestTeacherNameMandatory")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestTeacherNameMandatory", OldValue)
  End Set
End Property

Public ReadOnly Property RequestTeacherNameMandatory_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestTeacherNameMandatory", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestTeacherNameMandatory", "Request Teacher Name Mandatory")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestTeacherNameMandatory_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestTeacherNameMandatory")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestTeacherNameMandatory_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestTeacherNameMandatory")
    If UserDsc = "" Then
      UserDsc = "Enter RequestTeacherNameMandatory"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Setting this flag does not touch AuditionItemTimeSlotViewModelCollection, so it neither loads
''' nor clears time slots.
''' </summary>
<VSEditor("tblAuditionItem", "RequestTimeSlot")>
Public Property RequestTimeSlot As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.RequestTimeSlot
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestTimeSlot")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.RequestTimeSlot
    If ChangePropertyValue(ItemModel.RequestTimeSlot, Value, "RequestTimeSlot") Then
      RaisePropertyChanged("RequestTimeSlot")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("RequestTimeSlot", OldValue)
  End Set
End Property

Public ReadOnly Property RequestTimeSlot_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("RequestTimeSlot", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("RequestTimeSlot", "Request Time Slot")
    End If
    Return UserDsc
  End Get
End Property

Public ReadOnly Property RequestTimeSlot_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("RequestTimeSlot")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property RequestTimeSlot_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("RequestTimeSlot")
    If UserDsc = "" Then
      UserDsc = "Enter RequestTimeSlot"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' The Archive flag of this item itself. AvailableAuditionLK filters on the Archive value of lookup
''' rows, which is a different property.
''' </summary>
<VSEditor("tblAuditionItem", "Archive")>
Public Property Archive As Boolean
  Get
    If Bootstrapper.IsDesignMode Then
      Return Nothing
    ElseIf ItemModel IsNot Nothing Then
      Return ItemModel.Archive
    ElseIf LKAuditionItemViewModel IsNot Nothing
      Return LKAuditionItemViewModel.GetValue(Of Boolean)("Archive")
    End If
    Return Nothing
  End Get
  Set
    Dim OldValue As Boolean = ItemModel.Archive
    If ChangePropertyValue(ItemModel.Archive, Value, "Archive") Then
      RaisePropertyChanged("Archive")
    End If
    ItemModel.MarkAsModified()
    If Attached Then ParentCollection.Modified = True
    Modified = True
    PropertyModified("Archive", OldValue)
  End Set
End Property

Public ReadOnly Property Archive_Label As String
  Get
    Dim UserDsc As String = ""
    If Not UserGetLabelDsc("Archive", UserDsc) Then
      UserDsc = EnsembleViewModel.GetTextString("Archive", "Archive")
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Visibility here never reads the Archive value, so under the Default answer an archived item
''' still shows this field in every view mode.
''' </summary>
Public ReadOnly Property Archive_Visible As Boolean
  Get
    Select Case UserCodeCheckVisibility("Archive")
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
        Return False
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
        Return True
      Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Default
        Select Case ViewMode
          Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
            Return True
          Case Else
            Dim RetVal As Boolean = True
            Return RetVal
        End Select
    End Select
    Return False
  End Get
End Property

Public ReadOnly Property Archive_ToolTip As String
  Get
    Dim UserDsc As String
    UserDsc = UserDefinedToolTip("Archive")
    If UserDsc = "" Then
      UserDsc = "Enter Archive"
    End If
    Return UserDsc
  End Get
End Property

''' <summary>
''' Child collection of time slot view models. ViewModelInitialisation creates it once with this
''' item as parent, and LoadLinkedTables fills it.
''' </summary>
Public Property AuditionItemTimeSlotViewModelCollection As AuditionItemTimeSlotViewModelCollection

'Current  Selection
Private m_CurrentAuditionItemTimeSlotViewModel As AuditionItemTimeSlotViewModel
Public Property CurrentAuditionItemTimeSlotViewModel As AuditionItemTimeSlotViewModel
  Get
    Return m_CurrentAuditionItemTimeSlotViewModel
  End Get
  Set
    ' As with ParentCollection, ChangePropertyValue gets an empty name and the notification is
    ' raised explicitly. Changing the selection does not mark the item modified.
    If ChangePropertyValue(m_CurrentAuditionItemTimeSlotViewModel, Value, "") Then
      RaisePropertyChanged("CurrentAuditionItemTimeSlotViewModel")
    End If
  End Set
End Property

Public ReadOnly Property FormWidth As Integer
  Get
    ' UserGetFormWidth is called twice. A hook answer of 0 or less, such as 0 or -1, gives the
    ' default 800, while an answer of 1024 is used as it is.
    If UserGetFormWidth() > 0 Then
      Return UserGetFormWidth()
    Else
      Return 800
    End If
  End Get
End Property

Public ReadOnly Property FormHeight As Integer
  Get
    ' Same rule for height: a positive hook value is used, otherwise 680.
    If UserGetFormHeight() > 0 Then
      Return UserGetFormHeight()
    Else
      Return 680
    End If
  End Get
End Property

Private Property vmLK As ObservableCollection(Of ILKAuditionItemViewModel)
''' <summary>
''' Cast of the base LKViewModel, which InitLookupViewModel fills. It feeds the getters' fallback
''' branch when ItemModel is Nothing.
''' </summary>
Public ReadOnly Property LKAuditionItemViewModel As LKAuditionItemViewModel
  Get
    Return CType(LKViewModel, LKAuditionItemViewModel)
  End Get
End Property

''' <summary>
''' Forwarded from the parent collection and Nothing for a standalone item. ViewModelInitialisation
''' passes it on to the time slot collection.
''' </summary>
Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
  Get
    If ParentCollection Is Nothing Then
      Return Nothing
    Else
      Return ParentCollection.ParentRecordCardViewModel
    End If
  End Get
End Property

Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
  Get
    If ParentCollection Is Nothing Then
      Return Nothing
    Else
      Return ParentCollection.ParentContainerViewModel
    End If
  End Get
End Property

Public Sub New(ParentCollection As AuditionItemViewModelCollection, Attach As Boolean)

  ' ParentCollection must be set before ViewModelInitialisation, because that call builds the time
  ' slot collection from ParentRecordCardViewModel and ParentContainerViewModel, and both are read
  ' through ParentCollection.
  Me.ParentCollection = ParentCollection
  Attached = Attach
  If Attach Then
    ' An attached item is added to the parent's vmList by the constructor itself.
    Me.ParentCollection.vmList.Add(Me)
  End If
  ViewModelInitialisation()

End Sub

Private Sub ViewModelInitialisation()

  SelectedTabIndex = 0
  ItemTypeDsc = "AuditionItems"
  If Not Bootstrapper.IsDesignMode Then
    ' The menu toolbar is built only at run time; design-mode instances skip it.
    DefineMenuToolBar()
  End If

  AuditionItemTimeSlotViewModelCollection = New AuditionItemTimeSlotViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
  ' The base-class handler hears additions and removals in the child list, including those made
  ' through AddAuditionItemTimeSlot.
  AddHandler AuditionItemTimeSlotViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged

End Sub

Protected Overrides Sub LoadLinkedTables()
  If AuditionItemTimeSlotViewModelCollection IsNot Nothing Then
    ' Hands the loaded model's time slot models to the child collection. GetItem calls this only
    ' after assigning ItemModel, since this line reads it.
    AuditionItemTimeSlotViewModelCollection.LoadDependantList(ItemModel.AuditionItemTimeSlotModels)
  End If
End Sub

Public Function AddAuditionItemTimeSlot() As Tortenix.ViewModels.AuditionItemTimeSlotViewModel
  ' The model creates the child model first, and then the collection wraps it in a view model.
  ' Only this item's Modified flag is set, not the parent collection's.
  Dim vmModel As Tortenix.Models.AuditionItemTimeSlotModel = ItemModel.AddAuditionItemTimeSlot
  Dim NewViewModel As AuditionItemTimeSlotViewModel = AuditionItemTimeSlotViewModelCollection.Add(vmModel)
  Modified = True
  Return NewViewModel
End Function

Protected Overrides Sub InitLookupViewModel()

  ' The lookup view model starts with a new LKAuditionItemModel, and its values are what the field
  ' getters return while no ItemModel is loaded.
  Dim vm As New LKAuditionItemViewModel
  vm.LKAuditionItemModel = New Tortenix.Models.LKAuditionItemModel
  LKViewModel = vm

End Sub

Private m_AuditionLK As List(Of ViewModels.LKAuditionViewModel)
Public Property AuditionLK As List(Of LKAuditionViewModel)
  Get
    If ParentCollection IsNot Nothing Then
      ' The audition list is kept only for standalone items. Reading it with a parent collection
      ' throws, while the setter accepts a value in either case.
      Throw New Exception("You cannot refer to AuditionLK When using this model with a parent collection")
    End If
    Return m_AuditionLK
  End Get
  Set(value As List(Of LKAuditionViewModel))
    ' Assigning a list raises a change only for AuditionLK. Listeners of AvailableAuditionLK are
    ' notified where LoadLookups raises that name.
    If ChangePropertyValue(m_AuditionLK, value, "") Then
      RaisePropertyChanged("AuditionLK")
    End If
  End Set
End Property
Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
  Get
    ' A list from GetAvailableLK takes priority and is copied with ToList. Otherwise AuditionLK is
    ' filtered to unarchived rows, so three rows with one archived give two. Reaching the
    ' AuditionLK line while ParentCollection is set throws, as its getter does, and with no list
    ' at all the result is Nothing.
    Dim availList = GetAvailableLK(Of LKAuditionViewModel)()
    If availList IsNot Nothing Then
      Return availList.ToList
    End If
    If AuditionLK IsNot Nothing Then
      Return (From x In AuditionLK Where x.Archive = False).ToList
    End If
    Return Nothing
  End Get
End Property


Public Shared ReadOnly Property AuditionItemViewModel_DesignMode As AuditionItemViewModel
  Get
    ' Built with a fresh empty collection and marked attached, so the instance sits in that
    ' collection's vmList. The blank model is assigned straight to ItemModelBase rather than
    ' fetched from a server.
    Dim RetVal As New AuditionItemViewModel(New AuditionItemViewModelCollection, True)
    Dim DesignModel As New Tortenix.Models.AuditionItemModel
    RetVal.ItemModelBase = DesignModel
    Return RetVal
  End Get
End Property

#Region "Update Parent"

''' <summary>
''' Every field setter ends here, so a setter needs ParentCollection to be set. With no parent
''' collection the call fails with a null reference. The change is reported to the record card,
''' not handled by this item.
''' </summary>
Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
  ParentCollection.ParentRecordCardViewModel.PropertyModified(PropertyName, OldValue, SetModified)
End Sub

#End Region

#Region "Data Access"

Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
  ' Stores the ID so the overload below, which reads Me.ID, fetches that record.
  Me.ID = ID
  Return Await GetItem(IncludeDependantsMask)
End Function

Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

  ' The mask is stored before the UpdateRequired check, so it is in place even when no fetch
  ' happens.
  Me.IncludeDependantsMask = IncludeDependantsMask
  'Get the Data from the server.
  If Not UpdateRequired() Then
    ' When UpdateRequired returns False, no server call is made and a freshly constructed
    ' ServerReplyContext is returned.
    Return New ServerReplyContext
  End If
  If ParentCollection Is Nothing Then
    ' Lookups are loaded only for a standalone item; an item inside a collection never fills
    ' AuditionLK here.
    LookupsLoaded = Await LoadLookups()
  End If

  BeforeGetItem()
  Dim ItemProxy As New Tortenix.DataProxy.AuditionItemProxy
  Dim serverStatus = Await ItemProxy.GetAuditionItemAsync(ID, Me.IncludeDependantsMask, False)

  If serverStatus.Success Then
    ' A successful call that brings back no model is turned into a failure whose message carries
    ' the requested ID, so callers see a missing record as an error.
    If serverStatus.Model Is Nothing Then
      serverStatus.ResultInformation = ""
      serverStatus.Success = False
      serverStatus.ErrorContext = New ErrorContext(String.Format("AuditionItem with ID {0} not found", ID), "", "")
      Return serverStatus.ToServerReplyContext
    Else
      ' Order matters here. ItemModel is set first because LoadLinkedTables reads it. AfterGetItem
      ' then runs on the loaded data, the empty-name notification refreshes every binding, and
      ' Modified is cleared last so flags raised during loading do not survive.
      ItemModel = serverStatus.Model
      LoadLinkedTables()
      AfterGetItem()
      RaisePropertyChanged("") 'Refresh all the UI elements bound to this viewmodel
      Modified = False
    End If
  End If
  ' A failed server reply is passed back unchanged, and the previously loaded ItemModel stays in
  ' place.
  Return serverStatus.ToServerReplyContext

End Function

Public Overrides Async Function Save() As Task(Of ServerReplyContext)

  ' Save runs in stages: OKToSave, BeforeUpdateUserCode, the server update, AfterUpdateUserCode
  ' and then the sync. The reply from the first failing stage is returned, and Modified keeps its
  ' earlier value in that case.
  Dim serverStatus As ServerReplyContext = OKToSave()
  If Not serverStatus.Success Then
    Return serverStatus
  End If

  serverStatus = Await BeforeUpdateUserCode()

  If serverStatus.Success Then
    Dim ItemProxy As New Tortenix.DataProxy.AuditionItemProxy
    serverStatus = Await ItemProxy.UpdateAuditionItemAsync(ItemModel, False)
    If serverStatus.Success Then
      serverStatus = Await AfterUpdateUserCode()
      If serverStatus.Success Then
        Modified = False
        ' Modified is cleared before the sync call, and the sync's outcome does not change the
        ' reply returned.
        Await UpdateLKData(ItemProxy)
      End If
    End If
  End If
  Return serverStatus

End Function

Public Async Function UpdateLKData(ByVal AuditionItemProxy As AuditionItemProxy) As Task

  ' A record flagged added or modified is sent as a full sync model built from this view model's
  ' getters, which read ItemModel since it is loaded. A deleted record sends only its AuditionItem
  ' key, and a record in neither state sends nothing.
  If ItemModel.WasAddedOrModified Then
    Await AuditionItemProxy.UpdateAuditionItemToSyncAsync(True, New Tortenix.Models.syncAuditionItemModel With {.AuditionItem = AuditionItem, .AuditionItemDsc = AuditionItemDsc, .Audition = Audition, .Position = Position, .AuditionItemInstructions = AuditionItemInstructions, .Mandatory = Mandatory, .RequestGenre = RequestGenre, .RequestSubject = RequestSubject, .RequestSubjectLearningDuration = RequestSubjectLearningDuration, .RequestExam = RequestExam, .RequestLearningAt = RequestLearningAt, .RequestLearningAtMandatory = RequestLearningAtMandatory, .RequestTeacherName = RequestTeacherName, .RequestTeacherNameMandatory = RequestTeacherNameMandatory, .RequestTimeSlot = RequestTimeSlot, .Archive = Archive}, False)
  ElseIf ItemModel.WasDeleted Then
    Await AuditionItemProxy.DeleteAuditionItemToSyncAsync(True, AuditionItem, False)
  End If

End Function
Public Overrides Async Function LoadLookups() As Task(Of Boolean)

  ' The flag is set before the first await, so a second call made while the lookup request is
  ' pending returns True without starting another request. The method returns True whether or not
  ' the request succeeded.
  If Not LookupsLoaded Then
    LookupsLoaded = True

    Dim AuditionProxy As New DataProxy.AuditionProxy
    ' After ConfigureAwait(False), the rest of the method may run on a thread-pool thread rather
    ' than in the caller's context. That includes the AuditionLK assignment and the
    ' property-changed notifications.
    Dim AuditionL As Tortenix.Models.ServerLKModelListReplyContext(Of Models.LKAuditionModel) = Await AuditionProxy.AuditionLookupAsync("", False).ConfigureAwait(False)

    Dim ViewModelList As New List(Of LKAuditionViewModel)
    If AuditionL.Success Then
      ' Each lookup model is wrapped in a new LKAuditionViewModel, keeping the order in which the
      ' server returned them.
      For Each vmLKModel In AuditionL.ModelList
        Dim vm As New LKAuditionViewModel
        vm.LKAuditionModel = vmLKModel
        ViewModelList.Add(vm)
      Next
      AuditionLK = ViewModelList
    Else
      ' A failed request leaves an empty list rather than Nothing, so AvailableAuditionLK then
      ' returns an empty list when GetAvailableLK gives none.
      AuditionLK = New List(Of LKAuditionViewModel)
    End If
    RaisePropertyChanged("AvailableAuditionLK")
    RaisePropertyChanged("Audition_DisplayName")

    RaisePropertyChanged("Audition_DisplayName")

  End If
  Return True

End Function

#End Region


End Class
