' Wraps one question-response record for data binding. Each field is read from the loaded
' VisionObservationQuestionResponseModel when one is present, and otherwise from the
' LKVisionObservationQuestionResponseViewModel lookup row. Writes go only to the model and flag
' the model, the attached collection and the base change tracking. Most fields have _Label and
' _Visible companions that consult user-code overrides before falling back to XperiosLanguage
' strings and the current ViewMode. Read-only code properties project columns of the chosen
' category-response and question lookup entries, whose lists come from the parent collection or
' from LoadLookupsAsync when the item stands alone. GetItemAsync fetches the model through
' VisionObservationQuestionResponseProxy, and SaveDataAsync runs the before-hook, update,
' after-hook and sync push in that order, stopping at the first failure.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionObservationQuestionResponseViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Fields"

  ''' <summary>
  ''' Fallback lookup lists, read only when the view model has no ParentCollection; items with a
  ''' collection read the collection's shared lists instead.
  ''' </summary>
  Private m_VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
  Private m_VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)

  Private m_VisionObservationCategoryResponse_VisionObservationCategoryResponseLK As LKVisionObservationCategoryResponseViewModel
  Private m_VisionObservationQuestion_VisionObservationQuestionLK As LKVisionObservationQuestionViewModel

#End Region

#Region "Properties"

  ''' <summary>
  ''' Re-types the base ParentListCollection as the concrete collection. It is Nothing for a
  ''' standalone item: RootViewModel checks for that, and the setters touch it only when Attached is
  ''' True.
  ''' </summary>
  Public Shadows ReadOnly Property ParentCollection As VisionObservationQuestionResponseViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property

  ''' <summary>
  ''' Typed view of ItemModelBase. While it is Nothing, getters fall back to the lookup view model
  ''' and every setter does nothing.
  ''' </summary>
  Public Shadows Property ItemModel As VisionObservationQuestionResponseModel
    Get
      Return ItemModelBase
    End Get
    Set(value As VisionObservationQuestionResponseModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Getter order is design-mode placeholder, then the loaded model, then the lookup row's "Notes"
  ''' value, else Nothing. The setter skips a Nothing value as well as a missing model, so Notes
  ''' cannot be set to Nothing here; assigning "" is how it is blanked.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestionResponse", "Notes", MaxLength:=4000)>
  Public Property Notes As String
    Get
      ' In design mode every getter in this class returns a fixed sample value instead of reading
      ' the model or lookup row.
      If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.Notes
      ' The lookup row is read by column name, so the string passed to GetValue must match one of
      ' its columns; the primary key property further down reads "ID" instead of its own name.
      If LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return LKVisionObservationQuestionResponseViewModel.GetValue(Of String)("Notes")
      Return Nothing
    End Get
    Set(value As String)
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim origValue As String = ItemModel.Notes
        ' ChangePropertyValue only decides whether change notification is raised. The bookkeeping
        ' below runs even when it reports no change, so reassigning the same text still marks the
        ' model, the attached collection and this item as modified.
        If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then RaisePropertyChanged("Notes")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified receives origValue, captured before ChangePropertyValue wrote the new
        ' value into the model.
        PropertyModified("Notes", origValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' A user-defined label wins when UserGetLabelDsc returns True, because it fills label by
  ''' reference. Otherwise the language string keyed "Notes" is used, with "Notes" as its default
  ''' text.
  ''' </summary>
  Public ReadOnly Property Notes_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("Notes", label) Then label = XperiosLanguage.GetLanguageString("Notes", "Notes")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' A user-code Hide or Show decides outright. With Notspecified, View mode hides empty notes:
  ''' VB's = treats Nothing as equal to "", so both a missing and a blank value hide the field,
  ''' while every other mode shows it. Any other enum value falls through to False.
  ''' </summary>
  Public ReadOnly Property Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : If Notes = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' UserDefinedToolTip takes precedence. The comparison with "" also catches Nothing, and either
  ''' case falls back to the "Notes_ToolTip" language string.
  ''' </summary>
  Public ReadOnly Property Notes_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("Notes")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Unlike Notes, the setter accepts any Byte. With neither model nor lookup row, the getter's
  ''' Return Nothing yields 0 for a Byte, so a missing record reads the same as a stored answer of
  ''' 0.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestionResponse", "SelectedAnswer")>
  Public Property SelectedAnswer As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.SelectedAnswer
      If LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return LKVisionObservationQuestionResponseViewModel.GetValue(Of Byte)("SelectedAnswer")
      Return Nothing
    End Get
    Set(value As Byte)
      If ItemModel IsNot Nothing Then
        Dim origValue As Byte = ItemModel.SelectedAnswer
        ' Only this notification depends on an actual change; the modification flags below are set
        ' regardless.
        If ChangePropertyValue(ItemModel.SelectedAnswer, value, "SelectedAnswer") Then RaisePropertyChanged("SelectedAnswer")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("SelectedAnswer", origValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SelectedAnswer_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("SelectedAnswer", label) Then label = XperiosLanguage.GetLanguageString("SelectedAnswer", "Selected Answer")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Both ViewMode branches return True. Without a user-code decision the answer is visible in
  ''' every mode, including View with a value of 0.
  ''' </summary>
  Public ReadOnly Property SelectedAnswer_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SelectedAnswer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property SelectedAnswer_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("SelectedAnswer")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("SelectedAnswer_ToolTip", "Enter Selected Answer")
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Key of the owning category response. Return Nothing gives Guid.Empty when neither model nor
  ''' lookup row exists.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestionResponse", "VisionObservationCategoryResponse")>
  Public Property VisionObservationCategoryResponse As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationCategoryResponse
      If LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return LKVisionObservationQuestionResponseViewModel.GetValue(Of Guid)("VisionObservationCategoryResponse")
      Return Nothing
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim origValue As Guid = ItemModel.VisionObservationCategoryResponse
        ' A real change also raises the
        ' VisionObservationCategoryResponse_VisionObservationCategoryResponseLK name, so bindings
        ' on that name re-read the entry that the category-response code properties are built
        ' from.
        If ChangePropertyValue(ItemModel.VisionObservationCategoryResponse, value, "VisionObservationCategoryResponse") Then
          RaisePropertyChanged("VisionObservationCategoryResponse")
          RaisePropertyChanged("VisionObservationCategoryResponse_VisionObservationCategoryResponseLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("VisionObservationCategoryResponse", origValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_Label As String
    Get
      Dim label As String = ""
      ' The user override key and the language key are both the bare property name here; the code
      ' properties further down use different keys for the two lookups.
      If Not UserGetLabelDsc("VisionObservationCategoryResponse", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationCategoryResponse", "Vision Observation Category Response")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("VisionObservationCategoryResponse")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("VisionObservationCategoryResponse_ToolTip", "Enter Vision Observation Category Response")
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Key of the question being answered; it follows the same read order as the other fields and
  ''' gives Guid.Empty when no source exists.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestionResponse", "VisionObservationQuestion")>
  Public Property VisionObservationQuestion As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationQuestion
      If LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return LKVisionObservationQuestionResponseViewModel.GetValue(Of Guid)("VisionObservationQuestion")
      Return Nothing
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim origValue As Guid = ItemModel.VisionObservationQuestion
        ' A real change also raises the VisionObservationQuestion_VisionObservationQuestionLK
        ' name. The question code properties read that entry, so their values follow this key.
        If ChangePropertyValue(ItemModel.VisionObservationQuestion, value, "VisionObservationQuestion") Then
          RaisePropertyChanged("VisionObservationQuestion")
          RaisePropertyChanged("VisionObservationQuestion_VisionObservationQuestionLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("VisionObservationQuestion", origValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VisionObservationQuestion_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationQuestion", "Vision Observation Question")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("VisionObservationQuestion")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("VisionObservationQuestion_ToolTip", "Enter Vision Observation Question")
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Primary key of the record. When only a lookup row is present, it is read from the lookup's
  ''' "ID" column rather than a column of this name. GetItemAsync() passes this value on as the ID
  ''' to fetch.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestionResponse", "VisionObservationQuestionResponse")>
  Public Property VisionObservationQuestionResponse As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.VisionObservationQuestionResponse
      If LKVisionObservationQuestionResponseViewModel IsNot Nothing Then Return LKVisionObservationQuestionResponseViewModel.GetValue(Of Guid)("ID")
      Return Nothing
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim origValue As Guid = ItemModel.VisionObservationQuestionResponse
        ' Unlike the two foreign keys, a change here notifies only the key itself and no dependent
        ' lookup name.
        If ChangePropertyValue(ItemModel.VisionObservationQuestionResponse, value, "VisionObservationQuestionResponse") Then RaisePropertyChanged("VisionObservationQuestionResponse")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("VisionObservationQuestionResponse", origValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VisionObservationQuestionResponse_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestionResponse", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationQuestionResponse", "Vision Observation Question Response")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestionResponse_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestionResponse")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestionResponse_ToolTip As String
    Get
      Dim ToolTip As String = UserDefinedToolTip("VisionObservationQuestionResponse")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("VisionObservationQuestionResponse_ToolTip", "Enter Vision Observation Question Response")
      Return ToolTip
    End Get
  End Property

  ''' <summary>
  ''' Typed view of the base LKViewModel, the second read source for every field getter.
  ''' InitLookupViewModel assigns it a fresh, empty lookup model.
  ''' </summary>
  Public ReadOnly Property LKVisionObservationQuestionResponseViewModel As LKVisionObservationQuestionResponseViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  ''' <summary>
  ''' Delegates upward through the collection, so a standalone item yields Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.RootViewModel
    End Get
  End Property

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Order matters. ParentListCollection is set first because ParentCollection and the Attach step
  ''' read it, and InitialiseViewModel runs last, once model, lookup and flags are in place.
  ''' ParentCollection may be Nothing only when Attach is False, because the Attach step
  ''' dereferences it.
  ''' </summary>
  Public Sub New(ParentCollection As VisionObservationQuestionResponseViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    Me.ParentListCollection = ParentCollection
    ' The null-conditional leaves ParentViewModel as Nothing for a standalone item instead of
    ' throwing.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attaching registers the item in the collection's VmList. From then on, setters also flag the
    ' collection as modified because Attached is True.
    If Attach Then Me.ParentCollection.VmList.Add(Me)
    Me.ItemTypeDsc = "VisionObservationQuestionResponses"
    InitialiseViewModel()
  End Sub

#End Region

#Region "Methods"

  ''' <summary>
  ''' Wraps a new, empty LKVisionObservationQuestionResponseModel in a new lookup view model. This
  ''' replaces whatever LKViewModel the constructor stored, so getters then read that empty row when
  ''' ItemModel is Nothing.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim lkvm As New LKVisionObservationQuestionResponseViewModel
    lkvm.LKVisionObservationQuestionResponseModel = New LKVisionObservationQuestionResponseModel
    LKViewModel = lkvm
  End Sub

#End Region

#Region "Lookup Functions"

  ''' <summary>
  ''' A ParentCollection, attached or not, supplies the shared list, and the private field is read
  ''' only for standalone items. The setter always writes the private field and, on a change,
  ''' notifies VisionObservationCategoryResponse so bindings on the key re-evaluate against the new
  ''' list.
  ''' </summary>
  Public Property VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.VisionObservationCategoryResponseLK
      Return m_VisionObservationCategoryResponseLK
    End Get
    Set(value As List(Of LKVisionObservationCategoryResponseViewModel))
      If ChangePropertyValue(m_VisionObservationCategoryResponseLK, value, "") Then
        RaisePropertyChanged("VisionObservationCategoryResponse")
      End If
    End Set
  End Property

  ''' <summary>
  ''' First, a non-Nothing result from GetAvailableLK is returned as a list. Otherwise the full list
  ''' goes through FilterLookup keyed by "VisionObservationCategoryResponse", and with no list at
  ''' all the result is Nothing. After a failed lookup load the list is empty rather than Nothing,
  ''' so FilterLookup receives an empty list.
  ''' </summary>
  Public ReadOnly Property AvailableVisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
    Get
      Dim availableLK As IEnumerable(Of LKVisionObservationCategoryResponseViewModel) = GetAvailableLK(Of LKVisionObservationCategoryResponseViewModel)()
      If availableLK IsNot Nothing Then Return availableLK.ToList()
      If VisionObservationCategoryResponseLK IsNot Nothing Then Return FilterLookup(Of LKVisionObservationCategoryResponseViewModel)("VisionObservationCategoryResponse", VisionObservationCategoryResponseLK)
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Same sharing rule as VisionObservationCategoryResponseLK: the parent collection's list first,
  ''' the private field for standalone items. A change notifies VisionObservationQuestion.
  ''' </summary>
  Public Property VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
    Get
      If ParentCollection IsNot Nothing Then Return ParentCollection.VisionObservationQuestionLK
      Return m_VisionObservationQuestionLK
    End Get
    Set(value As List(Of LKVisionObservationQuestionViewModel))
      If ChangePropertyValue(m_VisionObservationQuestionLK, value, "") Then
        RaisePropertyChanged("VisionObservationQuestion")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same three-step choice as AvailableVisionObservationCategoryResponseLK, filtering the question
  ''' list by "VisionObservationQuestion".
  ''' </summary>
  Public ReadOnly Property AvailableVisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
    Get
      Dim availableLK As IEnumerable(Of LKVisionObservationQuestionViewModel) = GetAvailableLK(Of LKVisionObservationQuestionViewModel)()
      If availableLK IsNot Nothing Then Return availableLK.ToList()
      If VisionObservationQuestionLK IsNot Nothing Then Return FilterLookup(Of LKVisionObservationQuestionViewModel)("VisionObservationQuestion", VisionObservationQuestionLK)
      Return Nothing
    End Get
  End Property

#End Region

#Region "Code Properties"

  ''' <summary>
  ''' The code properties from here down are read-only projections of the entry returned by
  ''' VisionObservationCategoryResponse_VisionObservationCategoryResponseLK. With no entry this one
  ''' returns Nothing, which is Guid.Empty for a Guid.
  ''' </summary>
  <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationCategory")>
  Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationCategory As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LKVM As LKVisionObservationCategoryResponseViewModel = VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.VisionObservationCategory
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationCategory_Label As String
    Get
      Dim label As String = ""
      ' The user override key is the prefixed property name, but the language key is the bare
      ' "VisionObservationCategory". This label therefore shares its translated text with
      ' VisionObservationQuestion_VisionObservationCategory_Label, while each can be overridden
      ' separately.
      If Not UserGetLabelDsc("VisionObservationCategoryResponse_VisionObservationCategory", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse_VisionObservationCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Nullable Guid, so a missing lookup entry stays Nothing here rather than becoming Guid.Empty.
  ''' The View-mode visibility check below depends on that.
  ''' </summary>
  <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationSectionResponse")>
  Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationSectionResponse As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LKVM As LKVisionObservationCategoryResponseViewModel = VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.VisionObservationSectionResponse
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationSectionResponse_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationCategoryResponse_VisionObservationSectionResponse", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_VisionObservationSectionResponse_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse_VisionObservationSectionResponse")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' In View mode the field hides when the section response is Nothing, whether because
            ' the lookup entry is missing or because the entry carries no section.
            Case ViewModeEnum.View : If VisionObservationCategoryResponse_VisionObservationSectionResponse Is Nothing Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Byte projection: with no lookup entry, Return Nothing gives 0, the same reading as an entry
  ''' whose NoOfQuestionsAnswered is 0.
  ''' </summary>
  <VSEditor("tblVisionObservationCategoryResponse", "NoOfQuestionsAnswered")>
  Public ReadOnly Property VisionObservationCategoryResponse_NoOfQuestionsAnswered As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationCategoryResponseViewModel = VisionObservationCategoryResponse_VisionObservationCategoryResponseLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.NoOfQuestionsAnswered
    End Get
  End Property

  Public ReadOnly Property VisionObservationCategoryResponse_NoOfQuestionsAnswered_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationCategoryResponse_NoOfQuestionsAnswered", label) Then label = XperiosLanguage.GetLanguageString("NoOfQuestionsAnswered", "No Of Questions Answered")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Always visible unless user code hides it, so a count of 0 is still shown in View mode.
  ''' </summary>
  Public ReadOnly Property VisionObservationCategoryResponse_NoOfQuestionsAnswered_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationCategoryResponse_NoOfQuestionsAnswered")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The question projections read the entry returned by
  ''' VisionObservationQuestion_VisionObservationQuestionLK, which follows the
  ''' VisionObservationQuestion key. The string projections return Nothing when that entry is
  ''' missing.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestionDsc", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(VisionObservationQuestionDsc Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.VisionObservationQuestionDsc
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionDsc_Label As String
    Get
      Dim label As String = ""
      ' The default text "Vision Observation Question" is the same as
      ' VisionObservationQuestion_Label's default. The language key here is
      ' "VisionObservationQuestionDsc", so the two can still be translated separately.
      If Not UserGetLabelDsc("VisionObservationQuestion_VisionObservationQuestionDsc", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationQuestionDsc", "Vision Observation Question")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_VisionObservationQuestionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Nothing and "" both hide the description in View mode, because VB's string = treats
            ' them as equal.
            Case ViewModeEnum.View : If VisionObservationQuestion_VisionObservationQuestionDsc = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' With no question entry this reads 0, like the other Byte projections.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "VisionObservationQuestionNo")>
  Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionNo As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.VisionObservationQuestionNo
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionNo_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_VisionObservationQuestionNo", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationQuestionNo", "Vision Observation Question No")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_VisionObservationQuestionNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_VisionObservationQuestionNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' This category key comes from the question entry, whereas
  ''' VisionObservationCategoryResponse_VisionObservationCategory comes from the category-response
  ''' entry; the two are read independently.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "VisionObservationCategory")>
  Public ReadOnly Property VisionObservationQuestion_VisionObservationCategory As Guid
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.VisionObservationCategory
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_VisionObservationCategory_Label As String
    Get
      Dim label As String = ""
      ' Shares the "VisionObservationCategory" language key with the category-response
      ' projection's label; only the user override key differs.
      If Not UserGetLabelDsc("VisionObservationQuestion_VisionObservationCategory", label) Then label = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_VisionObservationCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_VisionObservationCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Explanation text from the question entry; like the description, it is hidden in View mode when
  ''' missing or blank.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "QuestionExplanation", MaxLength:=4000)>
  Public ReadOnly Property VisionObservationQuestion_QuestionExplanation As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(QuestionExplanation Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.QuestionExplanation
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_QuestionExplanation_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_QuestionExplanation", label) Then label = XperiosLanguage.GetLanguageString("QuestionExplanation", "Question Explanation")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_QuestionExplanation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_QuestionExplanation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' An explanation of Nothing or "" hides the field in View mode; edit modes always show
            ' it.
            Case ViewModeEnum.View : If VisionObservationQuestion_QuestionExplanation = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Answer1 to Answer8 are option texts, each read from the same question entry. SelectedAnswer on
  ''' this record is a Byte, and no code in this class maps it to a particular AnswerN.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer1", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer1 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer1 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer1
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer1_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer1", label) Then label = XperiosLanguage.GetLanguageString("Answer1", "Answer 1")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' An option without text is hidden in View mode. For example, a question with Answer1
            ' to Answer4 filled and Answer5 to Answer8 blank shows four options there, but all
            ' eight fields in edit modes.
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer1 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Second option text; Nothing when the question entry is missing.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer2", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer2 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer2 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer2
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer2_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer2", label) Then label = XperiosLanguage.GetLanguageString("Answer2", "Answer 2")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Same View-mode rule as Answer1: hidden when blank or Nothing.
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer2 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Third option text, read from the same entry as the others.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer3", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer3 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer3 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer3
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer3_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer3", label) Then label = XperiosLanguage.GetLanguageString("Answer3", "Answer 3")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Hidden in View mode when empty, like the other option texts.
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer3 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Fourth option text; every AnswerN getter repeats the same null check on the question entry.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer4", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer4 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer4 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer4
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer4_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer4", label) Then label = XperiosLanguage.GetLanguageString("Answer4", "Answer 4")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer4 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Fifth option text.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer5", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer5 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer5 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer5
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer5_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer5", label) Then label = XperiosLanguage.GetLanguageString("Answer5", "Answer 5")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer5_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer5")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Blank options hide in View mode, so only filled options from Answer5 onward appear
            ' there.
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer5 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Sixth option text.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer6", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer6 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer6 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer6
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer6_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer6", label) Then label = XperiosLanguage.GetLanguageString("Answer6", "Answer 6")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer6_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer6")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer6 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Seventh option text.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer7", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer7 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer7 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer7
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer7_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer7", label) Then label = XperiosLanguage.GetLanguageString("Answer7", "Answer 7")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer7_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer7")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer7 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Eighth and last option text the view model exposes for a question.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer8", MaxLength:=512)>
  Public ReadOnly Property VisionObservationQuestion_Answer8 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Answer8 Value)"
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer8
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer8_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer8", label) Then label = XperiosLanguage.GetLanguageString("Answer8", "Answer 8")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer8_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer8")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Same View-mode rule as the other option texts.
            Case ViewModeEnum.View : If VisionObservationQuestion_Answer8 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Answer1Points to Answer8Points are Byte values read from the same question entry. A missing
  ''' entry reads 0 for all eight, so it cannot be told apart from an option worth 0 points.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer1Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer1Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer1Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer1Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer1Points", label) Then label = XperiosLanguage.GetLanguageString("Answer1Points", "Answer 1 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer1Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer1Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Points stay visible in View mode even at 0, unlike the option texts, which hide when
            ' blank.
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the second option; 0 when the question entry is missing.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer2Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer2Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer2Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer2Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer2Points", label) Then label = XperiosLanguage.GetLanguageString("Answer2Points", "Answer 2 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer2Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer2Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the third option.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer3Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer3Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer3Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer3Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer3Points", label) Then label = XperiosLanguage.GetLanguageString("Answer3Points", "Answer 3 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer3Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer3Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the fourth option.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer4Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer4Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer4Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer4Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer4Points", label) Then label = XperiosLanguage.GetLanguageString("Answer4Points", "Answer 4 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer4Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer4Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the fifth option.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer5Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer5Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer5Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer5Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer5Points", label) Then label = XperiosLanguage.GetLanguageString("Answer5Points", "Answer 5 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer5Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer5Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the sixth option.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer6Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer6Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer6Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer6Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer6Points", label) Then label = XperiosLanguage.GetLanguageString("Answer6Points", "Answer 6 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer6Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer6Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the seventh option.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer7Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer7Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer7Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer7Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer7Points", label) Then label = XperiosLanguage.GetLanguageString("Answer7Points", "Answer 7 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer7Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer7Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Points for the eighth option. Each points getter pairs by number with the option text of the
  ''' same index.
  ''' </summary>
  <VSEditor("tblVisionObservationQuestion", "Answer8Points")>
  Public ReadOnly Property VisionObservationQuestion_Answer8Points As Byte
    Get
      If Bootstrapper.IsDesignMode Then Return 1
      Dim LKVM As LKVisionObservationQuestionViewModel = VisionObservationQuestion_VisionObservationQuestionLK
      If LKVM Is Nothing Then Return Nothing
      Return LKVM.Answer8Points
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer8Points_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Answer8Points", label) Then label = XperiosLanguage.GetLanguageString("Answer8Points", "Answer 8 Points")
      Return label
    End Get
  End Property

  Public ReadOnly Property VisionObservationQuestion_Answer8Points_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Answer8Points")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            ' Both ViewMode branches return True, as for every points field.
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Archive has only label and visibility companions here and no value property; its language key
  ''' is the bare "Archive".
  ''' </summary>
  Public ReadOnly Property VisionObservationQuestion_Archive_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("VisionObservationQuestion_Archive", label) Then label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return label
    End Get
  End Property

  ''' <summary>
  ''' Visible in every view mode unless user code hides it.
  ''' </summary>
  Public ReadOnly Property VisionObservationQuestion_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservationQuestion_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ViewModeEnum.View : Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Data Functions"

  ''' <summary>
  ''' Loads only when no model is present; otherwise it returns a new ServerReplyContext without
  ''' calling the server. The 0 passed on is the IncludeDependantsMask, and the ID then comes from
  ''' VisionObservationQuestionResponse, which can only be read from the lookup row at this point.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModel Is Nothing Then
      Return Await GetItemAsync(0)
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Fetches by the current primary key, taken from the model if loaded, otherwise from the
    ' lookup row's "ID".
    Return Await GetItemAsync(VisionObservationQuestionResponse, IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The mask is stored before the UpdateRequiredAsync check, so it is recorded even when the
    ' fetch is skipped.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, nothing is fetched and a new ServerReplyContext is returned.
    If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext
    ' Only a standalone item loads its own lookups; attached items read the collection's shared
    ' lists. LoadLookupsAsync returns True on every call, so LookupsLoaded ends up True.
    If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookupsAsync()
    BeforeGetItem()
    Dim proxy As New VisionObservationQuestionResponseProxy(UseMaster, False)
    Dim reply As ServerModelReplyContext(Of VisionObservationQuestionResponseModel) = Await proxy.GetVisionObservationQuestionResponseModelAsync(ID)
    ' On a failed call the current ItemModel is kept and the proxy's reply is returned as it is.
    If reply.Success Then
      ' A successful call with no model means the ID was not found. The reply is turned into a
      ' failure with an error naming the ID, and the current ItemModel is left unchanged.
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New ErrorContext(String.Format("VisionObservationQuestionResponse with ID {0} not found", ID), "", "")
        Return reply.ToServerReplyContext()
      End If
      ' Assigning ItemModel switches every field getter from the lookup row to this model.
      ItemModel = reply.Model
      Await LoadLinkedTablesAsync()
      Await AfterGetItemAsync()
      ' Cleared last, so the item starts unmodified after the linked-table load and the after-hook
      ' have run.
      Modified = False
    End If
    Return reply.ToServerReplyContext()
  End Function

  ''' <summary>
  ''' Completes immediately with a new ServerReplyContext and makes no server call.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Also completes immediately; GetItemAsync still awaits it between assigning ItemModel and
  ''' AfterGetItemAsync.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Steps run in a fixed order, each only when the previous reply succeeded: user before-hook,
  ''' proxy update of ItemModel, user after-hook, then clearing Modified and the sync push. The
  ''' reply returned is the first failing one, or the after-hook's on success; any failure leaves
  ''' Modified as it was.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
    If reply.Success Then
      Dim proxy As New VisionObservationQuestionResponseProxy(UseMaster, False)
      reply = Await proxy.UpdateVisionObservationQuestionResponseModelAsync(ItemModel)
      If reply.Success Then
        reply = Await AfterUpdateUserCodeAsync()
        If reply.Success Then
          Modified = False
          ' Runs after Modified is cleared, and its outcome does not change the returned reply.
          Await UpdateLKDataAsync(proxy)
        End If
      End If
    End If
    Return reply
  End Function

  ''' <summary>
  ''' Requires a non-Nothing ItemModel, which it dereferences first. Added or modified items are
  ''' sent as a new model built from the current property values, deleted items are removed by key,
  ''' and an item in any other state sends nothing. The True argument is passed unchanged to both
  ''' proxy calls.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(VisionObservationQuestionResponseProxy As VisionObservationQuestionResponseProxy) As Task
    If ItemModel.WasAddedOrModified() Then
      ' Built through the view model's getters, which read ItemModel here, so it copies exactly
      ' these five fields and nothing else from the model.
      Dim lkModel As New VisionObservationQuestionResponseModel With {
        .VisionObservationQuestionResponse = VisionObservationQuestionResponse,
        .VisionObservationCategoryResponse = VisionObservationCategoryResponse,
        .VisionObservationQuestion = VisionObservationQuestion,
        .SelectedAnswer = SelectedAnswer,
        .Notes = Notes
      }
      Await VisionObservationQuestionResponseProxy.UpdateVisionObservationQuestionResponseToSyncAsync(True, lkModel)
    ElseIf ItemModel.WasDeleted() Then
      Await VisionObservationQuestionResponseProxy.DeleteVisionObservationQuestionResponseToSyncAsync(True, VisionObservationQuestionResponse)
    End If
  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' LookupsLoaded is set before the awaits, so a second call made while the first is still
    ' loading skips the load instead of starting another.
    If Not LookupsLoaded Then
      LookupsLoaded = True

      ' ConfigureAwait(False) lets the code after this await continue on a thread-pool thread, so
      ' the list assignments and notifications below may run off the caller's thread.
      Dim categoryResponseReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel) = Await New VisionObservationCategoryResponseProxy(UseMaster, False).VisionObservationCategoryResponseLookupAsync("").ConfigureAwait(False)
      Dim categoryResponseList As New List(Of LKVisionObservationCategoryResponseViewModel)
      ' A failed lookup leaves an empty list rather than Nothing, so
      ' AvailableVisionObservationCategoryResponseLK filters an empty list instead of returning
      ' Nothing.
      If categoryResponseReply.Success Then
        For Each lkModel As LKVisionObservationCategoryResponseModel In categoryResponseReply.ModelList
          categoryResponseList.Add(New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = lkModel})
        Next
        ' Goes through the property setter, which stores the list in the private field and
        ' notifies VisionObservationCategoryResponse when the reference changes.
        VisionObservationCategoryResponseLK = categoryResponseList
      Else
        VisionObservationCategoryResponseLK = New List(Of LKVisionObservationCategoryResponseViewModel)
      End If
      ' Notifies the filtered list and the display-name property so bindings re-read them against
      ' the new list.
      RaisePropertyChanged("AvailableVisionObservationCategoryResponseLK")
      RaisePropertyChanged("VisionObservationCategoryResponse_DisplayName")

      ' The question lookup follows the same pattern and starts only after the category-response
      ' lookup has finished.
      Dim questionReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel) = Await New VisionObservationQuestionProxy(UseMaster, False).VisionObservationQuestionLookupAsync("").ConfigureAwait(False)
      Dim questionList As New List(Of LKVisionObservationQuestionViewModel)
      If questionReply.Success Then
        For Each lkModel As LKVisionObservationQuestionModel In questionReply.ModelList
          questionList.Add(New LKVisionObservationQuestionViewModel With {.LKVisionObservationQuestionModel = lkModel})
        Next
        VisionObservationQuestionLK = questionList
      Else
        VisionObservationQuestionLK = New List(Of LKVisionObservationQuestionViewModel)
      End If
      RaisePropertyChanged("AvailableVisionObservationQuestionLK")
      RaisePropertyChanged("VisionObservationQuestion_DisplayName")
    End If
    ' Runs on every call, even when the lookups were already loaded, and the method then returns
    ' True in all cases.
    Await LoadLookupsCompletedAsync()
    Return True
  End Function

#End Region

End Class
