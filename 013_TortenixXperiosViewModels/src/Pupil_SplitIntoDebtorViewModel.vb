' Wraps one debtor record (Debtor, ErrorMessage, ErrorNumber) as a bindable list item. Each value
' property reads through to ItemModel. On write, it updates the model, raises change notifications
' for itself and its _Visible companion, and flags the model, the item and, when attached, the
' parent collection as modified. The _Label and _ToolTip companions first ask for user-defined
' text and fall back to fixed text; the _Visible companions apply a user-chosen visibility rule.
' Items join their collection's VmList in the constructor when attached.
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.UIEnums
Imports Tortenix.Core.UserEnums
Public Class Pupil_SplitIntoDebtorViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Exposes the base ParentListCollection as the typed collection; the setters use it to cascade
  ''' Modified from attached items.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As Pupil_SplitIntoDebtorViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' Typed view of ItemModelBase. Outside design mode, every value getter returns Nothing and every
  ''' value setter does nothing while it is unset.
  ''' </summary>
  Public Property ItemModel() As Models.Pupil_SplitIntoDebtorModel
    Get
      Return ItemModelBase
    End Get
    Set(ByVal value As Models.Pupil_SplitIntoDebtorModel)
      ItemModelBase = value
    End Set
  End Property

#Region "Properties"


  ''' <summary>
  '''  Debtor
  ''' </summary>
  <VSEditor("", "Debtor")>
  Public Property Debtor As Guid?
    Get
      ' In the designer a fixed sample value is shown instead of model data.
      If IsDesignMode Then
        Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
      ElseIf ItemModel IsNot Nothing Then
        Return If(ItemModel.Debtor Is Nothing, CType(Nothing, Guid?), CType(ItemModel.Debtor, Guid?))
      Else
        Return Nothing
      End If
    End Get
    Set
      If ItemModel Is Nothing Then
        Exit Property
      End If
      ' Captured before ChangePropertyValue writes the model, so PropertyModified receives the old
      ' value.
      Dim PreviousValue As Guid? = ItemModel.Debtor
      ' Notifications fire only when ChangePropertyValue reports a change; Debtor_Visible is
      ' refreshed too because its Hide_if_Zero_or_Null rule depends on Debtor.
      If ChangePropertyValue(ItemModel.Debtor, Value, "Debtor") Then
        RaisePropertyChanged("Debtor")
        RaisePropertyChanged("Debtor_Visible")
      End If
      ' These flags are set on every assignment, even when the value did not change, because they
      ' sit outside the If above.
      ItemModel.MarkAsModified()
      ' Only attached items were added to the parent's VmList, so only they push Modified up to
      ' the collection.
      If Attached = True Then
        ParentCollection.Modified = True 'Cascade the Modified Flag up to the Container
      End If
      Me.Modified = True
      PropertyModified("Debtor", PreviousValue, True)
    End Set
  End Property


  ''' <summary>
  '''  Debtor Label
  ''' </summary>
  Public ReadOnly Property Debtor_Label As String
    Get
      Dim dsc As String = "" 'Try and get a user defined Label
      ' A user-defined label wins; otherwise the language lookup is used, with "Debtor" as its
      ' default text.
      If UserGetLabelDsc("Debtor", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      Return dsc
    End Get
  End Property


  ''' <summary>
  '''  Debtor IsChecked
  ''' </summary>
  Public Property Debtor_IsChecked As Boolean
    Get
      ' Checked simply means a debtor is stored, e.g. a Nothing debtor reads as False.
      Return Debtor.HasValue
    End Get
    Set(value As Boolean)
      Dim PreviousValue As Boolean = Debtor.HasValue
      ' Unchecking goes through the Debtor setter, so clearing the debtor also updates the model,
      ' notifications and modified flags.
      If Value = False Then
        Dim CurrentValue As Guid?
        CurrentValue = Nothing
        Debtor = CurrentValue
      Else 'Value now True
        Dim CurrentValue As Guid?
        CurrentValue = Nothing
        ' Ticking keeps the stored debtor; only an empty box stays empty.
        If Not Debtor.HasValue Then Debtor = CurrentValue
      End If
      ' These are raised on every assignment, even when the ticked state did not change.
      RaisePropertyChanged("Debtor_IsChecked")
      RaisePropertyChanged("Debtor_Visible")
      PropertyModified("Debtor_IsChecked", PreviousValue, True)
    End Set
  End Property


  ''' <summary>
  '''  Debtor Visible
  ''' </summary>
  Public ReadOnly Property Debtor_Visible As Boolean
    Get
      ' Invisible hides and Visible shows. Hide_if_Zero_or_Null hides a Nothing debtor only in
      ' UI_Edit and shows it in any other view mode. Any other result hides.
      Select Case UserCodeCheckVisibility("Debtor")
        Case CheckVisibilityEnum.Invisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Hide_if_Zero_or_Null 'if ViewMode.UI_Add then always return True
          If Me.ViewMode = ViewModeEnum.UI_Edit Then
            If Debtor Is Nothing Then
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
  '''  Debtor ToolTip
  ''' </summary>
  Public ReadOnly Property Debtor_ToolTip As String
    Get
      ' Falls back to a fixed English tip when no user tooltip is defined.
      Dim dsc As String = UserDefinedToolTip("Debtor")
      If dsc = "" Then dsc = "Enter Debtor"
      Return dsc
    End Get
  End Property


  ''' <summary>
  '''  ErrorMessage
  ''' </summary>
  <VSEditor("", "ErrorMessage", MaxLength:=4000)>
  Public Property ErrorMessage As String
    Get
      If IsDesignMode Then
        Return "(ErrorMessage Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ErrorMessage
      Else
        Return Nothing
      End If
    End Get
    Set
      ' A Nothing assignment is ignored, so the message can be blanked only by assigning an empty
      ' string.
      If Value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim PreviousValue As String = ItemModel.ErrorMessage
      If ChangePropertyValue(ItemModel.ErrorMessage, Value, "ErrorMessage") Then
        RaisePropertyChanged("ErrorMessage")
        RaisePropertyChanged("ErrorMessage_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True 'Cascade the Modified Flag up to the Container
      End If
      Me.Modified = True
      PropertyModified("ErrorMessage", PreviousValue, True)
    End Set
  End Property


  ''' <summary>
  '''  ErrorMessage Label
  ''' </summary>
  Public ReadOnly Property ErrorMessage_Label As String
    Get
      Dim dsc As String = "" 'Try and get a user defined Label
      ' A user-defined label wins; otherwise the language lookup is used, with "Error Message" as
      ' its default text.
      If UserGetLabelDsc("ErrorMessage", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ErrorMessage", "Error Message")
      Return dsc
    End Get
  End Property


  ''' <summary>
  '''  ErrorMessage Visible
  ''' </summary>
  Public ReadOnly Property ErrorMessage_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ErrorMessage")
        Case CheckVisibilityEnum.Invisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Hide_if_Zero_or_Null 'if ViewMode.UI_Add then always return True
          If Me.ViewMode = ViewModeEnum.UI_Edit Then
            ' VB string equality treats Nothing and an empty string as equal, so both hide the
            ' message in UI_Edit.
            If ErrorMessage = "" Then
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
  '''  ErrorMessage ToolTip
  ''' </summary>
  Public ReadOnly Property ErrorMessage_ToolTip As String
    Get
      Dim dsc As String = UserDefinedToolTip("ErrorMessage")
      If dsc = "" Then dsc = "Enter ErrorMessage"
      Return dsc
    End Get
  End Property


  ''' <summary>
  '''  ErrorNumber
  ''' </summary>
  <VSEditor("", "ErrorNumber")>
  Public Property ErrorNumber As Int32?
    Get
      If IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return If(ItemModel.ErrorNumber Is Nothing, CType(Nothing, Int32?), CType(ItemModel.ErrorNumber, Int32?))
      Else
        Return Nothing
      End If
    End Get
    Set
      If ItemModel Is Nothing Then
        Exit Property
      End If
      Dim PreviousValue As Int32? = ItemModel.ErrorNumber
      If ChangePropertyValue(ItemModel.ErrorNumber, Value, "ErrorNumber") Then
        RaisePropertyChanged("ErrorNumber")
        RaisePropertyChanged("ErrorNumber_Visible")
      End If
      ' As with Debtor, the model, item and attached collection are flagged even when
      ' ChangePropertyValue reported no change.
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True 'Cascade the Modified Flag up to the Container
      End If
      Me.Modified = True
      PropertyModified("ErrorNumber", PreviousValue, True)
    End Set
  End Property


  ''' <summary>
  '''  ErrorNumber Label
  ''' </summary>
  Public ReadOnly Property ErrorNumber_Label As String
    Get
      Dim dsc As String = "" 'Try and get a user defined Label
      If UserGetLabelDsc("ErrorNumber", dsc) = False Then dsc = XperiosLanguage.GetLanguageString("ErrorNumber", "Error Number")
      Return dsc
    End Get
  End Property


  ''' <summary>
  '''  ErrorNumber IsChecked
  ''' </summary>
  Public Property ErrorNumber_IsChecked As Boolean
    Get
      Return ErrorNumber.HasValue
    End Get
    Set(value As Boolean)
      Dim PreviousValue As Boolean = ErrorNumber.HasValue
      ' Only unchecking acts: it clears ErrorNumber through its setter. Checking leaves the stored
      ' number as it is.
      If Value = False Then
        Dim CurrentValue As Int32?
        CurrentValue = Nothing
        ErrorNumber = CurrentValue
      End If
      ' These are raised whichever way the box was set.
      RaisePropertyChanged("ErrorNumber_IsChecked")
      RaisePropertyChanged("ErrorNumber_Visible")
      PropertyModified("ErrorNumber_IsChecked", PreviousValue, True)
    End Set
  End Property


  ''' <summary>
  '''  ErrorNumber Visible
  ''' </summary>
  Public ReadOnly Property ErrorNumber_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ErrorNumber")
        Case CheckVisibilityEnum.Invisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Hide_if_Zero_or_Null 'if ViewMode.UI_Add then always return True
          If Me.ViewMode = ViewModeEnum.UI_Edit Then
            ' In UI_Edit a zero hides the field just like Nothing: e.g. 0 or Nothing gives False,
            ' while 7 gives True.
            If ErrorNumber Is Nothing OrElse ErrorNumber = 0 Then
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
  '''  ErrorNumber ToolTip
  ''' </summary>
  Public ReadOnly Property ErrorNumber_ToolTip As String
    Get
      Dim dsc As String = UserDefinedToolTip("ErrorNumber")
      If dsc = "" Then dsc = "Enter ErrorNumber"
      Return dsc
    End Get
  End Property


#End Region
  ''' <summary>
  ''' Delegated to the parent collection; this is Nothing when the item has no collection.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      Return If(ParentCollection Is Nothing, CType(Nothing, IUpdateableViewModel), CType(ParentCollection.ParentUpdateableViewModel, IUpdateableViewModel))
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      ' Like ParentUpdateableViewModel, this is read from the collection rather than stored on the
      ' item.
      Return If(ParentCollection Is Nothing, CType(Nothing, IContainerViewModel), CType(ParentCollection.ParentContainerViewModel, IContainerViewModel))
    End Get
  End Property

  ''' <summary>
  ''' Outside design mode, the item records its collection and, when Attach is True, adds itself to
  ''' VmList, so callers receive it already listed. In design mode neither happens. ItemTypeDsc is
  ''' set before InitialiseViewModel and DefineMenuToolBar run.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As Pupil_SplitIntoDebtorViewModelCollection, ByVal Attach As Boolean)
    If Not IsDesignMode Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ItemTypeDsc = "Pupil_SplitIntoDebtors"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub


#Region "DesignModeScreens"

  Public Shared ReadOnly Property Pupil_SplitIntoDebtorViewModel_DesignMode As Pupil_SplitIntoDebtorViewModel
    Get
      ' Builds a sample item over an empty model for the designer. The constructor attaches it to
      ' this throwaway collection only when not in design mode.
      Dim VM As New Pupil_SplitIntoDebtorViewModel(New Pupil_SplitIntoDebtorViewModelCollection, True)
      Dim RowModel As New Xperios.Models.Pupil_SplitIntoDebtorModel
      VM.ItemModelBase = RowModel
      Return VM
    End Get
  End Property

#End Region


End Class
