' A record-card view model for one QnA document: it exposes the model's fields to bindings,
' manages the child answers and their questions, and saves everything through QnADocumentProxy.
' Each field property reads from ItemModel when a full record is loaded, otherwise from the lookup
' view model, and each has companion _Label, _Visible, _ToolTip and sometimes _Formatted
' properties that route through overridable hooks (UserGetLabelDsc, UserCodeCheckVisibility).
' GetItem loads the record, fills the answer collection, then fetches each answer's questions in
' the background. Save validates first with OKToSave, saves modified questions, updates the
' document, saves added or modified questions, and then refreshes the sync data and any visible
' lookup list.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

''' <summary>
''' The generic argument ties the base record-card machinery (ItemModel, LKViewModel, Modified,
''' ViewMode) to QnADocumentModel, so ItemModel is typed as that model throughout.
''' </summary>
Public Class QnADocumentViewModel
  Inherits RecordCardBaseViewModel(Of QnADocumentModel)

#Region "Model Properties"
#Region "QnADocument"
  ''' <summary>
  ''' The attribute names the table and column that this property is edited against, and it is
  ''' repeated on each persisted field below.
  ''' </summary>
  <VSEditor("tblQnADocument", "QnADocument")>
  Public Property QnADocument As System.Guid
    Get
      ' In design mode the getter returns a fixed parsed Guid without touching ItemModel or the
      ' lookup, so the designer can bind without a loaded record.
      If Bootstrapper.isDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' A fully loaded record takes priority. When only the lookup row is known, the key is read
        ' from its "ID" column rather than from a column named after the property.
        If ItemModel IsNot Nothing Then
          Return ItemModel.QnADocument
        Else
          If LKQnADocumentViewModel IsNot Nothing Then
            Return LKQnADocumentViewModel.GetValue(Of System.Guid)("ID")
          End If
        End If
        ' The Guid default is returned when there is neither a model nor a lookup row.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' The setter dereferences ItemModel directly, so it is only valid once a model is attached,
      ' for example after GetItem or in the design-mode instance.
      Dim OldValue As System.Guid = ItemModel.QnADocument
      ' PropertyChanged is raised only when ChangePropertyValue reports a change. PropertyModified
      ' below still runs on every set, with the value captured before the change.
      If ChangePropertyValue(ItemModel.QnADocument, value, "QnADocument") Then
        RaisePropertyChanged("QnADocument")
      End If
      ' The override of PropertyModified near the end of the class hooks in here. For this
      ' property it only forwards to the base.
      PropertyModified("QnADocument", OldValue)
    End Set
  End Property
  ''' <summary>
  ''' UserGetLabelDsc (overridden below) is tried first. Because it has no case for "QnADocument",
  ''' it returns False here and the label comes from GetTextString with the fallback text.
  ''' </summary>
  Public ReadOnly Property QnADocument_Label As String
    Get
      Dim MyLabel As String = ""
      ' MyLabel is passed ByRef, so a True result also means MyLabel already holds the label.
      Dim Result As Boolean = UserGetLabelDsc("QnADocument", MyLabel)
      If Result = False Then
        MyLabel = GetTextString("QnADocument", "Qn ADocument")
      End If
      Return MyLabel
    End Get
  End Property
  ''' <summary>
  ''' The function name is assigned as the return value and the Select then falls out of the getter.
  ''' A hook answer of True or False wins; anything unrecognised hides the field.
  ''' </summary>
  Public ReadOnly Property QnADocument_Visible As Boolean
    Get
      ' For this property, the override below can only answer UseDefault, because it hides nothing
      ' named "QnADocument".
      Dim Visible = UserCodeCheckVisibility("QnADocument")
      Select Case Visible
        Case CheckVisibilityEnum.False
          QnADocument_Visible = False
        Case CheckVisibilityEnum.True
          QnADocument_Visible = True
        ' Both view modes give True, so under the default rule the key is always shown.
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            QnADocument_Visible = True
          Else
            QnADocument_Visible = True
          End If
        Case Else
          QnADocument_Visible = False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' An empty string from UserDefinedToolTip means no custom tip, and the generic "Enter ..." text
  ''' is used instead.
  ''' </summary>
  Public ReadOnly Property QnADocument_ToolTip As String
    Get
      Dim MyToolTip = UserDefinedToolTip("QnADocument")
      If MyToolTip = "" Then
        MyToolTip = "Enter QnADocument"
      End If
      Return MyToolTip
    End Get
  End Property
#End Region
#Region "QnADocumentDsc"
  ''' <summary>
  ''' MaxLength 50 is declared on the attribute. The setter itself does not truncate.
  ''' </summary>
  <VSEditor("tblQnADocument", "QnADocumentDsc", MaxLength:=50)>
  Public Property QnADocumentDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(QnADocumentDsc Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.QnADocumentDsc
        Else
          If LKQnADocumentViewModel IsNot Nothing Then
            Return LKQnADocumentViewModel.GetValue(Of String)("QnADocumentDsc")
          End If
        End If
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is ignored entirely: the model keeps its value and no change is
      ' recorded, which protects against bindings pushing Nothing.
      If value Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.QnADocumentDsc
      If ChangePropertyValue(ItemModel.QnADocumentDsc, value, "QnADocumentDsc") Then
        RaisePropertyChanged("QnADocumentDsc")
      End If
      PropertyModified("QnADocumentDsc", OldValue)
    End Set
  End Property
  ''' <summary>
  ''' The override of UserGetLabelDsc returns True for "QnADocumentDsc", so the label is the
  ''' localized "QnA Document Name" and the GetTextString fallback is not reached.
  ''' </summary>
  Public ReadOnly Property QnADocumentDsc_Label As String
    Get
      Dim MyLabel As String = ""
      Dim Result As Boolean = UserGetLabelDsc("QnADocumentDsc", MyLabel)
      If Result = False Then
        MyLabel = GetTextString("QnADocumentDsc", "Qn ADocument")
      End If
      Return MyLabel
    End Get
  End Property
  ''' <summary>
  ''' In Lookup mode the default rule hides an empty description. In VB a Nothing string compares
  ''' equal to "", so a missing value is hidden too.
  ''' </summary>
  Public ReadOnly Property QnADocumentDsc_Visible As Boolean
    Get
      Dim Visible = UserCodeCheckVisibility("QnADocumentDsc")
      Select Case Visible
        Case CheckVisibilityEnum.False
          QnADocumentDsc_Visible = False
        Case CheckVisibilityEnum.True
          QnADocumentDsc_Visible = True
        ' The Return statements exit straight from inside the Case, unlike the assignments in the
        ' other branches. Both styles produce the getter's result.
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If QnADocumentDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          QnADocumentDsc_Visible = False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The tooltip follows the same pattern as the other fields: a user-defined tip when one exists,
  ''' otherwise the generic prompt.
  ''' </summary>
  Public ReadOnly Property QnADocumentDsc_ToolTip As String
    Get
      Dim MyToolTip = UserDefinedToolTip("QnADocumentDsc")
      If MyToolTip = "" Then
        MyToolTip = "Enter QnADocumentDsc"
      End If
      Return MyToolTip
    End Get
  End Property
#End Region
#Region "QnADocumentType"
  ''' <summary>
  ''' This property turns the stored type code into display text. For example, 1 gives "Document", 2
  ''' gives "Set of Answers", and any other value gives an empty string.
  ''' </summary>
  Public ReadOnly Property QnADocumentType_Formatted As String
    Get
      Dim MyDescription As String = ""
      ' UserGetFormattedValue can supply the text itself. When it returns False, the built-in
      ' mapping below is used.
      If Not UserGetFormattedValue("QnADocumentType", MyDescription) Then
        ' When QnADocumentType is Nothing, the comparisons yield Nothing, which counts as False,
        ' so execution reaches Case Else and the text is "".
        Select Case QnADocumentType
          Case 1
            MyDescription = "Document"
          Case 2
            MyDescription = "Set of Answers"
          Case Else
            MyDescription = ""
        End Select
      End If
      Return MyDescription
    End Get
  End Property
  ''' <summary>
  ''' The type is nullable, so the lookup and model paths can carry a missing value. The design-mode
  ''' path returns 1 so the formatted text has something to show.
  ''' </summary>
  <VSEditor("tblQnADocument", "QnADocumentType")>
  Public Property QnADocumentType As System.Nullable(Of System.Byte)
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.QnADocumentType
        Else
          If LKQnADocumentViewModel IsNot Nothing Then
            Return LKQnADocumentViewModel.GetValue(Of System.Nullable(Of System.Byte))("QnADocumentType")
          End If
        End If
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Nullable(Of System.Byte))
      ' A Nothing assignment leaves the model unchanged and records nothing, so the type cannot be
      ' cleared through this setter.
      If value Is Nothing Then Return
      Dim OldValue As System.Nullable(Of System.Byte) = ItemModel.QnADocumentType
      ' The nullable's Value is passed, which is safe only because Nothing was rejected on the
      ' line above.
      If ChangePropertyValue(ItemModel.QnADocumentType, value.Value, "QnADocumentType") Then
        RaisePropertyChanged("QnADocumentType")
        ' _Formatted is derived from this field, so it is refreshed together with it.
        ' PropertyModified also triggers a refresh of QnADocumentFileName_Visible, as shown
        ' further down.
        RaisePropertyChanged("QnADocumentType_Formatted")
      End If
      PropertyModified("QnADocumentType", OldValue)
    End Set
  End Property
  ''' <summary>
  ''' The override below localizes this label as "QnA Document Type", so the fallback text here is
  ''' not used.
  ''' </summary>
  Public ReadOnly Property QnADocumentType_Label As String
    Get
      Dim MyLabel As String = ""
      Dim Result As Boolean = UserGetLabelDsc("QnADocumentType", MyLabel)
      If Result = False Then
        MyLabel = GetTextString("QnADocumentType", "Qn ADocument Type")
      End If
      Return MyLabel
    End Get
  End Property
  ''' <summary>
  ''' A hook result of False (for example an existing record in Edit mode) hides the field.
  ''' Otherwise both default branches show it.
  ''' </summary>
  Public ReadOnly Property QnADocumentType_Visible As Boolean
    Get
      Dim Visible = UserCodeCheckVisibility("QnADocumentType")
      Select Case Visible
        Case CheckVisibilityEnum.False
          QnADocumentType_Visible = False
        Case CheckVisibilityEnum.True
          QnADocumentType_Visible = True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            QnADocumentType_Visible = True
          Else
            QnADocumentType_Visible = True
          End If
        Case Else
          QnADocumentType_Visible = False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The generic prompt is used when no user-defined tooltip exists.
  ''' </summary>
  Public ReadOnly Property QnADocumentType_ToolTip As String
    Get
      Dim MyToolTip = UserDefinedToolTip("QnADocumentType")
      If MyToolTip = "" Then
        MyToolTip = "Enter QnADocumentType"
      End If
      Return MyToolTip
    End Get
  End Property
#End Region
#Region "QnADocumentFileName"
  ''' <summary>
  ''' MaxLength 200 applies to the stored name. Visibility of this field depends on QnADocumentType,
  ''' as defined in UserCodeCheckVisibility.
  ''' </summary>
  <VSEditor("tblQnADocument", "QnADocumentFileName", MaxLength:=200)>
  Public Property QnADocumentFileName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(QnADocumentFileName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.QnADocumentFileName
        Else
          If LKQnADocumentViewModel IsNot Nothing Then
            Return LKQnADocumentViewModel.GetValue(Of String)("QnADocumentFileName")
          End If
        End If
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is ignored, the same as for the description.
      If value Is Nothing Then Exit Property
      Dim OldValue As String = ItemModel.QnADocumentFileName
      If ChangePropertyValue(ItemModel.QnADocumentFileName, value, "QnADocumentFileName") Then
        RaisePropertyChanged("QnADocumentFileName")
      End If
      PropertyModified("QnADocumentFileName", OldValue)
    End Set
  End Property
  ''' <summary>
  ''' The override supplies "QnA Document File", so this fallback path is bypassed.
  ''' </summary>
  Public ReadOnly Property QnADocumentFileName_Label As String
    Get
      Dim MyLabel As String = ""
      Dim Result As Boolean = UserGetLabelDsc("QnADocumentFileName", MyLabel)
      If Result = False Then
        MyLabel = GetTextString("QnADocumentFileName", "Qn ADocument File Name")
      End If
      Return MyLabel
    End Get
  End Property
  ''' <summary>
  ''' The hook hides the file name when the type is missing, when the type is the set-of-answers
  ''' value, or when an existing record is in Edit mode. Otherwise the default applies.
  ''' </summary>
  Public ReadOnly Property QnADocumentFileName_Visible As Boolean
    Get
      Dim Visible = UserCodeCheckVisibility("QnADocumentFileName")
      Select Case Visible
        Case CheckVisibilityEnum.False
          QnADocumentFileName_Visible = False
        Case CheckVisibilityEnum.True
          QnADocumentFileName_Visible = True
        ' In Lookup mode an empty or Nothing file name is hidden. In any other mode it is shown.
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            If QnADocumentFileName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          QnADocumentFileName_Visible = False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The generic prompt is used when no user-defined tooltip exists.
  ''' </summary>
  Public ReadOnly Property QnADocumentFileName_ToolTip As String
    Get
      Dim MyToolTip = UserDefinedToolTip("QnADocumentFileName")
      If MyToolTip = "" Then
        MyToolTip = "Enter QnADocumentFileName"
      End If
      Return MyToolTip
    End Get
  End Property
#End Region
#Region "QnADocumentAudience"
  ''' <summary>
  ''' Audience is a bit mask, and every set bit contributes a name joined with " Or ". For example,
  ''' 5 (bits 1 and 4) gives "Parent Or User", and 0 gives "".
  ''' </summary>
  Public ReadOnly Property QnADocumentAudience_Formatted As String
    Get
      Dim MyDescription As String = ""
      ' This runs only when UserGetFormattedValue has not already produced the text.
      If Not UserGetFormattedValue("QnADocumentAudience", MyDescription) Then
        ' The Byte result of the And is converted to Boolean, so any non-zero value counts as set.
        ' BuildQnA tests the same bits with explicit comparisons.
        If (QnADocumentAudience And 1) Then
          If MyDescription <> "" Then MyDescription &= " Or "
          MyDescription &= "Parent"
        End If
        If (QnADocumentAudience And 2) Then
          If MyDescription <> "" Then MyDescription &= " Or "
          MyDescription &= "Teacher"
        End If
        If (QnADocumentAudience And 4) Then
          If MyDescription <> "" Then MyDescription &= " Or "
          MyDescription &= "User"
        End If
        If (QnADocumentAudience And 8) Then
          If MyDescription <> "" Then MyDescription &= " Or "
          MyDescription &= "Pupil"
        End If
      End If
      Return MyDescription
    End Get
  End Property
  ''' <summary>
  ''' A plain Byte rather than a nullable type, so a missing value reads as 0. OKToSave rejects 0 as
  ''' "no audience".
  ''' </summary>
  <VSEditor("tblQnADocument", "QnADocumentAudience")>
  Public Property QnADocumentAudience As System.Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.QnADocumentAudience
        Else
          If LKQnADocumentViewModel IsNot Nothing Then
            Return LKQnADocumentViewModel.GetValue(Of System.Byte)("QnADocumentAudience")
          End If
        End If
        ' Nothing converts to 0 for a Byte return type, so with no model and no lookup row the
        ' audience reads as 0.
        Return Nothing
      End If
    End Get
    Set(ByVal value As System.Byte)
      ' There is no Nothing guard, because a Byte cannot be Nothing. _Formatted is refreshed
      ' alongside the value.
      Dim OldValue As System.Byte = ItemModel.QnADocumentAudience
      If ChangePropertyValue(ItemModel.QnADocumentAudience, value, "QnADocumentAudience") Then
        RaisePropertyChanged("QnADocumentAudience")
        RaisePropertyChanged("QnADocumentAudience_Formatted")
      End If
      PropertyModified("QnADocumentAudience", OldValue)
    End Set
  End Property
  ''' <summary>
  ''' The override supplies "QnA Document Audience", so this fallback is not used.
  ''' </summary>
  Public ReadOnly Property QnADocumentAudience_Label As String
    Get
      Dim MyLabel As String = ""
      Dim Result As Boolean = UserGetLabelDsc("QnADocumentAudience", MyLabel)
      If Result = False Then
        MyLabel = GetTextString("QnADocumentAudience", "Qn ADocument Audience")
      End If
      Return MyLabel
    End Get
  End Property
  ''' <summary>
  ''' The hook never hides the audience, so it follows the default rule and is shown in both modes.
  ''' </summary>
  Public ReadOnly Property QnADocumentAudience_Visible As Boolean
    Get
      Dim Visible = UserCodeCheckVisibility("QnADocumentAudience")
      Select Case Visible
        Case CheckVisibilityEnum.False
          QnADocumentAudience_Visible = False
        Case CheckVisibilityEnum.True
          QnADocumentAudience_Visible = True
        Case CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
            QnADocumentAudience_Visible = True
          Else
            QnADocumentAudience_Visible = True
          End If
        Case Else
          QnADocumentAudience_Visible = False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The generic prompt is used when no user-defined tooltip exists.
  ''' </summary>
  Public ReadOnly Property QnADocumentAudience_ToolTip As String
    Get
      Dim MyToolTip = UserDefinedToolTip("QnADocumentAudience")
      If MyToolTip = "" Then
        MyToolTip = "Enter QnADocumentAudience"
      End If
      Return MyToolTip
    End Get
  End Property
#End Region
#End Region
  ''' <summary>
  ''' The abbreviation is resolved in order: GetAbbrv, then an abbreviation built from DisplayName
  ''' when there is no lookup row, then the lookup row's own AbbrvDsc.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "AB"
      Else
        ' The property name is used as the local result variable, so the later checks read the
        ' value just assigned and do not re-enter the getter.
        AbbrvDsc = GetAbbrv()
        If AbbrvDsc = "" Then
          If LKViewModel Is Nothing Then
            AbbrvDsc = GetAbbreviation(DisplayName)
          Else
            AbbrvDsc = LKViewModel.AbbrvDsc
          End If
        End If
      End If
      Return AbbrvDsc
    End Get
  End Property
  ''' <summary>
  ''' The display name is resolved in order: GetDisplayName, then the description, then "Adding New
  ''' Record" for an unsaved new model, and finally the lookup row's DisplayName when one exists.
  ''' </summary>
  Public ReadOnly Property DisplayName As String
    Get
      ' The getter returns through the implicit function-name variable, as it has no explicit
      ' Return.
      DisplayName = GetDisplayName()
      If DisplayName = "" Then
        If LKViewModel Is Nothing Then
          ' IIf maps a Nothing description to "". For example, a new record with no name yet falls
          ' through to the next check.
          DisplayName = IIf(QnADocumentDsc Is Nothing, "", QnADocumentDsc)
          If DisplayName = "" Then
            If ItemModel IsNot Nothing Then
              ' Only an added model gets the placeholder. An existing record with an empty
              ' description keeps "".
              If ItemModel.IsAdded Then
                DisplayName = "Adding New Record"
              End If
            End If
          End If
        Else
          ' When a lookup row exists, its DisplayName is used in place of the model fields.
          DisplayName = LKViewModel.DisplayName
        End If
      End If
    End Get
  End Property

#Region "Dependant Lists"
  ''' <summary>
  ''' This collection is created in DefineDependantViewModels and filled from
  ''' ItemModel.QnADocumentAnswerModels in LoadLinkedTables. The command handlers use its
  ''' CurrentListViewModel as the selected answer.
  ''' </summary>
  Public Property QnADocumentAnswerViewModelCollection As QnADocumentAnswerViewModelCollection

  Private m_CurrentQnADocumentAnswerViewModel As QnADocumentAnswerViewModel
  ''' <summary>
  ''' This holds the answer currently selected in the UI. Change notification fires only when the
  ''' reference actually changes.
  ''' </summary>
  Public Property CurrentQnADocumentAnswerViewModel As QnADocumentAnswerViewModel
    Get
      Return m_CurrentQnADocumentAnswerViewModel
    End Get
    Set(value As QnADocumentAnswerViewModel)
      If ChangePropertyValue(m_CurrentQnADocumentAnswerViewModel, value) Then
        RaisePropertyChanged("CurrentQnADocumentAnswerViewModel")
      End If
    End Set
  End Property
#End Region

#Region "Modal Form Properties"
  ''' <summary>
  ''' A positive width from UserGetFormWidth wins. Otherwise the modal form uses 800. The hook is
  ''' called twice when it wins.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  ''' <summary>
  ''' A positive height from UserGetFormHeight wins. Otherwise the default is 380.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 380
      End If
    End Get
  End Property

  Private Property vmLK As ObservableCollection(Of ILKQnADocumentViewModel)

#End Region

#Region "Lookup List Access"
  ''' <summary>
  ''' This exposes the base's LKViewModel with its concrete type. The implicit conversion expects
  ''' the lookup to be an LKQnADocumentViewModel, as GetLookupItem and the design-mode instance set
  ''' it.
  ''' </summary>
  Public ReadOnly Property LKQnADocumentViewModel As LKQnADocumentViewModel
    Get
      Return LKViewModel
    End Get
  End Property
#End Region

#Region "Constructor"
  ''' <summary>
  ''' The parameterless constructor is used by the design-mode instance and by code that wires up
  ''' parents afterwards.
  ''' </summary>
  Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The parent record card, the container and an optional explicit parent view model are stored
  ''' for the base class to use.
  ''' </summary>
  Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' With no explicit view model given, the parent record card also acts as the parent view
    ' model.
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If
  End Sub

  ''' <summary>
  ''' Passing Me as both parent record card and parent view model nests the answers under this
  ''' document. The final True is passed through to the collection's constructor.
  ''' </summary>
  Public Overrides Sub DefineDependantViewModels()
    QnADocumentAnswerViewModelCollection = New QnADocumentAnswerViewModelCollection(Me, ParentContainerViewModel, Me, True)
    ' The base handler LinkedTable_CollectionChanged is subscribed to additions and removals in
    ' the answer list.
    AddHandler QnADocumentAnswerViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
  End Sub

  ''' <summary>
  ''' There are no lookup values to set for this record, so this only empties the answer list and
  ''' reports success.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    SetLookupValues = True

    QnADocumentAnswerViewModelCollection.ClearCollection()
  End Function

  ''' <summary>
  ''' The answer list is the only dependency list, so clearing it is all that is needed.
  ''' </summary>
  Protected Overrides Sub ClearDependencyLists()
    QnADocumentAnswerViewModelCollection.ClearCollection()
  End Sub

  ''' <summary>
  ''' The Nothing guard covers calls made before DefineDependantViewModels has run. ItemModel must
  ''' already be loaded, since its answer models are read.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
    If QnADocumentAnswerViewModelCollection IsNot Nothing Then
      QnADocumentAnswerViewModelCollection.LoadDependantList(ItemModel.QnADocumentAnswerModels)
    End If
  End Sub
#End Region

#Region "Add functions"
  ''' <summary>
  ''' The model is created first through ItemModel, so the answer belongs to the document's model
  ''' graph, and then wrapped in a view model added to the collection.
  ''' </summary>
  Public Function AddQnADocumentAnswer() As QnADocumentAnswerViewModel
    Dim NewQnADocumentAnswerModel = ItemModel.AddQnADocumentAnswer()
    Dim NewQnADocumentAnswerViewModel = QnADocumentAnswerViewModelCollection.Add(NewQnADocumentAnswerModel)
    ' Adding a child marks the whole document as modified, so Save will process it.
    Modified = True
    Return NewQnADocumentAnswerViewModel
  End Function

#End Region

  ''' <summary>
  ''' The ID is assigned through the QnADocument setter, so the change is notified and
  ''' PropertyModified runs.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    QnADocument = CType(ID, System.Guid)
  End Sub

#Region "DesignMode"
  ''' <summary>
  ''' This builds a detached instance with empty models for the XAML designer, setting ItemModel and
  ''' LKViewModel so that getters and setters do not hit Nothing.
  ''' </summary>
  Public Shared ReadOnly Property QnADocumentViewModel_DesignMode As QnADocumentViewModel
    Get
      Dim QnADocumentViewModel As New QnADocumentViewModel
      Dim QnADocumentModel As New QnADocumentModel
      ' ItemModel must be set before any setter is used, because the setters dereference it.
      QnADocumentViewModel.ItemModel = QnADocumentModel

      Dim LKQnADocumentModel As New LKQnADocumentModel
      Dim LKQnADocumentViewModel As New LKQnADocumentViewModel
      LKQnADocumentViewModel.LKQnADocumentModel = LKQnADocumentModel
      QnADocumentViewModel.LKViewModel = LKQnADocumentViewModel

      Return QnADocumentViewModel
    End Get
  End Property
#End Region

  ''' <summary>
  ''' This path is held only on the view model with change notification. It is separate from the
  ''' stored QnADocumentFileName.
  ''' </summary>
  Private m_FullFileName As String
  Public Property FullFileName As String
    Get
      Return m_FullFileName
    End Get
    Set(ByVal value As String)
      If ChangePropertyValue(m_FullFileName, value) Then
        RaisePropertyChanged("FullFileName")
      End If
    End Set
  End Property

  ''' <summary>
  ''' This flag is likewise view-model-only state with change notification.
  ''' </summary>
  Private m_NewFileSelected As Boolean
  Public Property NewFileSelected As Boolean
    Get
      Return m_NewFileSelected
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(m_NewFileSelected, value) Then
        RaisePropertyChanged("NewFileSelected")
      End If
    End Set
  End Property

  ''' <summary>
  ''' This flag starts hidden. The "TestQuestion" command toggles it.
  ''' </summary>
  Private m_DocumentTest_Visible As Boolean = False
  Public Property DocumentTest_Visible As Boolean
    Get
      Return m_DocumentTest_Visible
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(m_DocumentTest_Visible, value) Then
        RaisePropertyChanged(NameOf(DocumentTest_Visible))
      End If
    End Set
  End Property

  ''' <summary>
  ''' This is the text currently typed in the chat input. The "Send"/"Return" command moves it into
  ''' ChatViewModelList and then clears it.
  ''' </summary>
  Private m_Chat As String
  Public Property Chat As String
    Get
      Return m_Chat
    End Get
    Set(value As String)
      If ChangePropertyValue(m_Chat, value) Then
        RaisePropertyChanged("Chat")
      End If
    End Set
  End Property

  ''' <summary>
  ''' One chat line in the test panel. UserChat is True for lines added from the user's input.
  ''' </summary>
  Public Class ChatViewModel
    Inherits BaseViewModel

    Private m_ChatText As String
    Public Property ChatText As String
      Get
        Return m_ChatText
      End Get
      Set(value As String)
        If ChangePropertyValue(m_ChatText, value) Then
          RaisePropertyChanged("ChatText")
        End If
      End Set
    End Property

    ''' <summary>
    ''' The "Send" command sets this to True on each entry it adds.
    ''' </summary>
    Private m_UserChat As Boolean
    Public Property UserChat As Boolean
      Get
        Return m_UserChat
      End Get
      Set(value As Boolean)
        If ChangePropertyValue(m_UserChat, value) Then
          RaisePropertyChanged("UserChat")
        End If
      End Set
    End Property
  End Class

  ''' <summary>
  ''' This list is replaced with a new empty list by each "TestQuestion" command, and entries are
  ''' appended by "Send"/"Return".
  ''' </summary>
  Private m_ChatViewModelList As ObservableCollection(Of ChatViewModel)
  Public Property ChatViewModelList As ObservableCollection(Of ChatViewModel)
    Get
      Return m_ChatViewModelList
    End Get
    Set(ByVal value As ObservableCollection(Of ChatViewModel))
      If ChangePropertyValue(m_ChatViewModelList, value) Then
        RaisePropertyChanged("ChatViewModelList")
      End If
    End Set
  End Property


  ''' <summary>
  ''' The localized caption for the chat area, with "Chat" as the fallback.
  ''' </summary>
  Public ReadOnly Property Chat_Label As String
    Get
      Return GetLanguageString("Chat_Label", "Chat")
    End Get
  End Property
  Public ReadOnly Property OpenFile_Label As String
    Get
      Return GetLanguageString("OpenFile_Label", "Click to open File Dialog and select file")
    End Get
  End Property

  ''' <summary>
  ''' This runs inside GetItem before the proxy call and overwrites the mask passed into GetItem, so
  ''' the proxy is always asked with mask 1.
  ''' </summary>
  Public Overrides Sub BeforeGetItem()
    IncludeDependantsMask = 1
  End Sub

  ''' <summary>
  ''' The question fetch is started on the thread pool and not awaited, so GetItem returns and
  ''' raises its change notifications while the questions are still loading.
  ''' </summary>
  Public Overrides Sub AfterGetItem()
    Task.Run(Sub() GetQnADocumentQuestions())
  End Sub

  ''' <summary>
  ''' This counter starts at 10000 and BuildQnA advances it by one per call.
  ''' </summary>
  Private NextID As Int32 = 10000

  ''' <summary>
  ''' The lower-case property names give these nested classes the member names of a serialized
  ''' payload. Each entry holds one answer, its source, its question texts and name/value metadata.
  ''' </summary>
  Private Class KBUpdateQnA
    Public Property id As Int32
    Public Property answer As String
    Public Property source As String
    Public Property questions As New List(Of String)
    Public Property metadata As New List(Of KBUpdateMetaData)
  End Class

  ''' <summary>
  ''' A file entry in the payload, holding a name and a URI.
  ''' </summary>
  Private Class KBUpdateFiles
    Public Property fileName As String
    Public Property fileUri As String
  End Class

  Private Class KBUpdateURLs
    Public Property url As String
  End Class

  ''' <summary>
  ''' A name/value pair. BuildQnA uses it with name "Audience".
  ''' </summary>
  Private Class KBUpdateMetaData
    Public Property name As String
    Public Property value As String
  End Class

  ''' <summary>
  ''' KBUpdateSet uses public fields rather than properties. Each list starts empty, so callers can
  ''' add to it without creating it first.
  ''' </summary>
  Private Class KBUpdateSet
    Public qnaList As New List(Of KBUpdateQnA)
    Public urls As New List(Of KBUpdateURLs)
    Public files As New List(Of KBUpdateFiles)
  End Class

  ''' <summary>
  ''' The add, delete and update sets start as Nothing until they are assigned.
  ''' </summary>
  Private Class KBUpdateCommand
    Public Property add As KBUpdateSet
    Public Property delete As KBUpdateSet
    Public Property update As KBUpdateSet
  End Class

  ''' <summary>
  ''' This maps one answer view model to a KBUpdateQnA. For example, an audience of 10 (bits 2 and
  ''' 8) yields two "Audience" metadata entries, "Teacher" and "Pupil".
  ''' </summary>
  Private Function BuildQnA(QnADocumentAnswerViewModel As QnADocumentAnswerViewModel) As KBUpdateQnA
    ' NextID is advanced on every call, but the id written below comes from the answer's own
    ' QnADocumentAnswerID.
    NextID += 1
    Dim qna As New KBUpdateQnA
    qna.id = QnADocumentAnswerViewModel.QnADocumentAnswerID
    qna.answer = QnADocumentAnswerViewModel.Answer
    ' Every entry from the same document gets the document description as its source.
    qna.source = QnADocumentDsc

    ' Only the filtered list of the answer's questions is read, so questions outside the filter
    ' are not included.
    For Each q In QnADocumentAnswerViewModel.QnADocumentQuestionViewModelCollection.vmFilteredList
      qna.questions.Add(q.QnADocumentQuestionText)
    Next

    ' Each bit is tested separately, so any combination of the four audiences adds one metadata
    ' entry per set bit, in the fixed order Parent, Teacher, User, Pupil.
    If (QnADocumentAudience And 1) = 1 Then
      Dim audience As New KBUpdateMetaData
      audience.name = "Audience"
      audience.value = "Parent"
      qna.metadata.Add(audience)
    End If
    If (QnADocumentAudience And 2) = 2 Then
      Dim audience As New KBUpdateMetaData
      audience.name = "Audience"
      audience.value = "Teacher"
      qna.metadata.Add(audience)
    End If
    If (QnADocumentAudience And 4) = 4 Then
      Dim audience As New KBUpdateMetaData
      audience.name = "Audience"
      audience.value = "User"
      qna.metadata.Add(audience)
    End If
    If (QnADocumentAudience And 8) = 8 Then
      Dim audience As New KBUpdateMetaData
      audience.name = "Audience"
      audience.value = "Pupil"
      qna.metadata.Add(audience)
    End If

    Return qna
  End Function

  ''' <summary>
  ''' This overload sets the ID used by the proxy call and then delegates to the mask-only overload.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
    Me.ID = ID
    Return Await Me.GetItem(IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' The caller's mask is stored here but replaced by BeforeGetItem before the server call.
  ''' </summary>
  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask

    ' When the base reports no update is needed, an empty reply context is returned and nothing is
    ' reloaded.
    If UpdateRequired() = False Then
      Return New ServerReplyContext
    End If

    ' For this class LoadLookups always yields True.
    LookupsLoaded = Await LoadLookups()

    BeforeGetItem()
    Dim QnADocumentProxy As New QnADocumentProxy
    ' The final False argument is passed to every proxy call in this class.
    Dim QnADocumentServerModelReplyContext As ServerModelReplyContext(Of QnADocumentModel) = Await QnADocumentProxy.GetQnADocumentAsync(ID, Me.IncludeDependantsMask, False)
    If QnADocumentServerModelReplyContext.Success Then
      ' A successful call with no model means the ID was not found. The reply is turned into a
      ' failure carrying a formatted message that includes the ID.
      If QnADocumentServerModelReplyContext.Model Is Nothing Then
        QnADocumentServerModelReplyContext.ResultInformation = ""
        QnADocumentServerModelReplyContext.Success = False
        QnADocumentServerModelReplyContext.ErrorContext = New ErrorContext(String.Format("QnADocument with ID {0} not found", ID), "", "")
        Return QnADocumentServerModelReplyContext.ToServerReplyContext()
      Else
        ' The model is assigned before LoadLinkedTables, because that method reads
        ' ItemModel.QnADocumentAnswerModels.
        ItemModel = QnADocumentServerModelReplyContext.Model
        LoadLinkedTables()
        ' AfterGetItem starts the background question fetch over the answers that LoadLinkedTables
        ' has just loaded, so it must run after that call.
        AfterGetItem()
        ' By the INotifyPropertyChanged convention, an empty property name tells bindings that
        ' every property may have changed.
        RaisePropertyChanged("")
        ' The dirty flag is reset last, so a freshly loaded record starts as unmodified.
        Modified = False
      End If
    End If
    Return QnADocumentServerModelReplyContext.ToServerReplyContext
  End Function


  ''' <summary>
  ''' This fetches the lookup row only once. When LKViewModel is already set, it returns an empty
  ''' reply context without calling the server.
  ''' </summary>
  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    If LKViewModel Is Nothing Then

      ' The proxy is disposed at the end of the Using block, which also happens on the early
      ' Return inside it.
      Using QnADocumentProxy As New QnADocumentProxy
        Dim LKQnADocumentServerModelListReplyContext As ServerLKModelReplyContext(Of LKQnADocumentModel) = Await QnADocumentProxy.QnADocumentLookupItemAsync(ID, False)
        If LKQnADocumentServerModelListReplyContext.Success Then
          ' The lookup view model is built only on success. A failed reply is still returned to
          ' the caller.
          LKViewModel = New LKQnADocumentViewModel With {.LKQnADocumentModel = LKQnADocumentServerModelListReplyContext.Model}
          Await LoadLookups()
        End If
        Return LKQnADocumentServerModelListReplyContext
      End Using

    End If
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Order of the save: validate, save modified questions (BeforeUpdateUserCode), update the
  ''' document, save added or modified questions (AfterUpdateUserCode), then sync and refresh the
  ''' lookup data, and finally accept the model's changes.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' On a validation failure nothing is sent, no screen update starts, and the OKToSave context
    ' is returned with its message.
    Dim Results As ServerReplyContext = OKToSave()
    If Results.Success Then
      ' StartScreenUpdate is paired with EndScreenUpdate below, which runs on every path once
      ' validation has passed.
      StartScreenUpdate("Updating " & DisplayName, 0)

      ' Modified questions are saved before the document itself. The first failure stops the save.
      Results = Await BeforeUpdateUserCode()
      If Results.Success Then

        Dim QnADocumentProxy As New QnADocumentProxy
        ' When the document graph has no pending changes, the proxy is not called and Results
        ' keeps the context from BeforeUpdateUserCode.
        If ItemModel.IsAddedOrModifiedOrDeleted Then
          ' The stage counter is incremented before the server call and the progress counter after
          ' it, so progress tracks the single update stage.
          UpdateStages += 1
          Results = Await QnADocumentProxy.UpdateQnADocumentAsync(ItemModel, False)
          UpdateProgress += 1

          If Results.Success Then
            ' This stays Nothing unless the console is currently showing a list of QnA document
            ' lookups. In that case the displayed list is updated in place after the save.
            Dim QnADocumentLookupList As LKQnADocumentViewModelCollection = Nothing
            If TryCast(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKQnADocumentViewModelCollection) IsNot Nothing Then
              QnADocumentLookupList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
            End If

            ' This runs only after the document update has succeeded, and it saves the remaining
            ' added or modified questions.
            Results = Await AfterUpdateUserCode()
            If Results.Success Then
              Modified = False
              ' This uses the overload that also patches the displayed lookup list.
              Await UpdateLKData(QnADocumentProxy, QnADocumentLookupList)

              ' After the entry is patched or added, the list is refreshed, and LKViewModel is
              ' announced so that bindings re-read the lookup.
              If QnADocumentLookupList IsNot Nothing Then QnADocumentLookupList.RefreshLookupList()
              RaisePropertyChanged("LKViewModel")

              ' AcceptAllChanges runs after UpdateLKData, which branches on the model's
              ' WasAddedOrModified, WasAdded and WasDeleted states from this save.
              ItemModel.AcceptAllChanges()
            End If

          End If
        End If
      End If
      ' The screen update is closed whether or not the later steps succeeded.
      EndScreenUpdate()
    End If
    Return Results
  End Function

  ''' <summary>
  ''' This pushes the saved fields to the sync endpoint. When a lookup list is supplied, it re-reads
  ''' the saved row and adds it to or replaces it in that list. Deletions remove the lookup entry
  ''' and call the sync delete.
  ''' </summary>
  Public Async Function UpdateLKData(QnADocumentProxy As QnADocumentProxy, LKQnADocumentViewModelCollection As LKQnADocumentViewModelCollection) As Task
    ' The add/modify branch and the delete branch are exclusive. When neither state applies,
    ' nothing is sent.
    If ItemModel.WasAddedOrModified Then
      Dim sync As New syncQnADocumentModel

      sync.QnADocument = QnADocument
      sync.QnADocumentDsc = QnADocumentDsc
      sync.QnADocumentType = QnADocumentType
      sync.QnADocumentFileName = QnADocumentFileName
      sync.QnADocumentAudience = QnADocumentAudience
      ' The sync model copies the five persisted fields plus Archive, which comes from the base.
      sync.Archive = Archive

      ' The sync update is awaited, but its result is not checked before the lookup list is
      ' patched.
      Await QnADocumentProxy.UpdateQnADocumentToSyncAsync(True, sync, False)

      If LKQnADocumentViewModelCollection IsNot Nothing Then

        ' The row is re-read from the server so that the list entry shows what was stored rather
        ' than local values.
        Dim QnADocumentLookupResults = Await QnADocumentProxy.QnADocumentLookupItemAsync(QnADocument, False)
        If QnADocumentLookupResults.Success Then
          If QnADocumentLookupResults.Model IsNot Nothing Then
            Dim QnADocumentModel = QnADocumentLookupResults.Model

            ' A new record is appended to the list. An existing one has its model swapped in
            ' place, matched on ID; when no entry matches, the list is left unchanged.
            If ItemModel.WasAdded Then
              If LKQnADocumentViewModelCollection.vmLK IsNot Nothing Then
                LKQnADocumentViewModelCollection.vmLK.Add(New LKQnADocumentViewModel With {.LKQnADocumentModel = QnADocumentModel})
              End If
            Else
              Dim LKQnADocumentViewModel As LKQnADocumentViewModel
              ' The list is matched on the lookup's ID against the document key, and the first
              ' match wins.
              LKQnADocumentViewModel = LKQnADocumentViewModelCollection.vmLK.Where(Function(lk) lk.ID = QnADocument).FirstOrDefault
              If LKQnADocumentViewModel IsNot Nothing Then
                LKQnADocumentViewModel.LKQnADocumentModel = QnADocumentModel
              End If
            End If

          End If
        End If
      End If

    ElseIf ItemModel.WasDeleted Then
      ' For deletion, the lookup entry is found and removed before the sync delete is sent.
      Dim LKQnADocumentViewModel As LKQnADocumentViewModel = Nothing
      Dim QnADocumentModel As LKQnADocumentModel
      If LKQnADocumentViewModelCollection IsNot Nothing Then
        ' The entry is located by ID in the same way as in the update branch.
        LKQnADocumentViewModel = LKQnADocumentViewModelCollection.vmLK.Where(Function(lk) lk.ID = QnADocument).FirstOrDefault
        QnADocumentModel = LKQnADocumentViewModel.LKQnADocumentModel
        LKQnADocumentViewModelCollection.vmLK.Remove(LKQnADocumentViewModel)
      End If

      ' The sync delete is sent whether or not a lookup list was supplied.
      Dim QnADocumentResults = Await QnADocumentProxy.DeleteQnADocumentToSyncAsync(True, QnADocument, False)

    End If
  End Function

  ''' <summary>
  ''' This overload has the same sync behaviour without touching any lookup list, for callers that
  ''' have none.
  ''' </summary>
  Public Async Function UpdateLKData(QnADocumentProxy As QnADocumentProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Dim sync As New syncQnADocumentModel
      sync.QnADocument = QnADocument
      sync.QnADocumentDsc = QnADocumentDsc
      sync.QnADocumentType = QnADocumentType
      sync.QnADocumentFileName = QnADocumentFileName
      sync.QnADocumentAudience = QnADocumentAudience
      sync.Archive = Archive
      Await QnADocumentProxy.UpdateQnADocumentToSyncAsync(True, sync, False)
    ElseIf ItemModel.WasDeleted Then
      Await QnADocumentProxy.DeleteQnADocumentToSyncAsync(True, QnADocument, False)
    End If
  End Function

  ''' <summary>
  ''' This record has no lookup lists to load, so it only sets the flag and reports success.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

  ''' <summary>
  ''' Commands handled here return immediately. Any other parameter falls through to the base
  ''' handler.
  ''' </summary>
  Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
    Dim ProcessCommandResults As CommandReplyContext
    Select Case Param
      ' A new answer is added through AddQnADocumentAnswer, which also marks the document
      ' modified. It is linked to this document's ID with empty text, the filtered list is
      ' announced, and the new item is selected.
      Case "AddAnswer"
        Dim QnADocumentAnswerViewModel = AddQnADocumentAnswer()
        ' The answer's foreign key is set from ID, the record key of this view model.
        QnADocumentAnswerViewModel.QnADocument = ID
        QnADocumentAnswerViewModel.Answer = ""
        ' The filtered list does not raise its own notification for the addition, so it is
        ' announced explicitly for the UI to pick up the new row.
        QnADocumentAnswerViewModelCollection.RaisePropertyChanged(NameOf(QnADocumentAnswerViewModelCollection.vmFilteredList))
        QnADocumentAnswerViewModelCollection.SetSelected(-2, True)
        Return New CommandReplyContext(True)
      ' The selected answer is removed through the collection's DeleteCurrent.
      Case "RemoveAnswer"
        QnADocumentAnswerViewModelCollection.DeleteCurrent()
        Return New CommandReplyContext(True)
      ' A question is added under the selected answer, using that answer's key and empty text.
      ' Without a selected answer the command does nothing but still reports success.
      Case "AddQuestion"
        ' Every step below depends on CurrentListViewModel, so the whole block is guarded.
        If QnADocumentAnswerViewModelCollection.CurrentListViewModel IsNot Nothing Then
          Dim QnADocumentQuestionViewModel = QnADocumentAnswerViewModelCollection.CurrentListViewModel.AddQnADocumentQuestion
          QnADocumentQuestionViewModel.QnADocumentAnswer = QnADocumentAnswerViewModelCollection.CurrentListViewModel.QnADocumentAnswer
          QnADocumentQuestionViewModel.QnADocumentQuestionText = ""
          QnADocumentAnswerViewModelCollection.CurrentListViewModel.QnADocumentQuestionViewModelCollection.RaisePropertyChanged(NameOf(QnADocumentAnswerViewModelCollection.CurrentListViewModel.QnADocumentQuestionViewModelCollection.vmFilteredList))
          QnADocumentAnswerViewModelCollection.CurrentListViewModel.QnADocumentQuestionViewModelCollection.SetSelected(-2, True)
        End If
        Return New CommandReplyContext(True)
      Case "RemoveQuestion"
        If QnADocumentAnswerViewModelCollection.CurrentListViewModel IsNot Nothing Then
          QnADocumentAnswerViewModelCollection.CurrentListViewModel.QnADocumentQuestionViewModelCollection.DeleteCurrent()
        End If
        Return New CommandReplyContext(True)
      ' Each press starts a fresh, empty chat history and toggles the test panel, so hiding and
      ' reopening the panel also clears earlier messages.
      Case "TestQuestion"
        ChatViewModelList = New ObservableCollection(Of ChatViewModel)

        ' The new list is assigned before the toggle, so the panel always opens on an empty
        ' history.
        DocumentTest_Visible = Not DocumentTest_Visible

        Return New CommandReplyContext(True)
      ' Both commands add the typed text as a user chat entry. The list must already exist, which
      ' the "TestQuestion" command ensures.
      Case "Send", "Return"
        Dim UserChatViewModel = New ChatViewModel
        UserChatViewModel.ChatText = Chat
        UserChatViewModel.UserChat = True
        Dim ChatUserViewModel = UserChatViewModel

        ChatViewModelList.Add(ChatUserViewModel)
        ' The input box is cleared after its text has been copied into the entry.
        Chat = ""
        RaisePropertyChanged("ChatViewModelList")
        Return New CommandReplyContext(True)
    End Select

    ' The base handles every command not listed above.
    ProcessCommandResults = Await MyBase.ProcessCommandAsync(Param)
    If Param = "SaveRecord" Then
    End If
    Return ProcessCommandResults
  End Function

  ''' <summary>
  ''' This saves each question whose ObjectState is Modified before the document update. The first
  ''' failed save is returned at once, and with no modified questions a default context is returned.
  ''' </summary>
  Public Overrides Async Function BeforeUpdateUserCode() As Task(Of ServerReplyContext)
    Dim CompleteServerReplyContext As New ServerReplyContext
    For Each QnADocumentAnswerViewModel In QnADocumentAnswerViewModelCollection.vmList
      ' Only questions marked Modified are included here. Added questions are saved after the
      ' document, in AfterUpdateUserCode.
      For Each QnADocumentQuestion In QnADocumentAnswerViewModel.QnADocumentQuestionViewModelCollection.vmList.Where(Function(x) x.ObjectState = ObjectStateEnum.Modified)
        CompleteServerReplyContext = Await QnADocumentQuestion.Save
        If CompleteServerReplyContext.Success = False Then Return CompleteServerReplyContext
        ' Accepting changes right after each successful save clears that question's pending state,
        ' so it is not saved again in AfterUpdateUserCode.
        QnADocumentQuestion.ItemModel.AcceptChanges()
      Next
    Next
    ' The last save's context is returned, or a new one when nothing was saved.
    Return CompleteServerReplyContext
  End Function

  ''' <summary>
  ''' After the document update, this runs the base's BeforeUpdateUserCode hook, then saves every
  ''' added or modified question, then returns the base's AfterUpdateUserCode result.
  ''' </summary>
  Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
    ' The base's hook is called here, not this class's override.
    Dim CompleteServerReplyContext = Await MyBase.BeforeUpdateUserCode()
    For Each QnADocumentAnswerViewModel In QnADocumentAnswerViewModelCollection.vmList
      ' Questions are filtered by ItemModel.IsAddedOrModified. Questions already saved and
      ' accepted in BeforeUpdateUserCode no longer match.
      For Each QnADocumentQuestion In QnADocumentAnswerViewModel.QnADocumentQuestionViewModelCollection.vmList.Where(Function(x) x.ItemModel.IsAddedOrModified)
        CompleteServerReplyContext = Await QnADocumentQuestion.Save
        If CompleteServerReplyContext.Success = False Then Return CompleteServerReplyContext
        QnADocumentQuestion.ItemModel.AcceptChanges()
      Next
    Next
    ' Once all question saves have succeeded, the base's AfterUpdateUserCode result becomes the
    ' final result.
    CompleteServerReplyContext = Await MyBase.AfterUpdateUserCode()
    Return CompleteServerReplyContext
  End Function

  ''' <summary>
  ''' This loads each answer's questions in turn from the server, keyed by the answer's
  ''' QnADocumentAnswer value. It is started from AfterGetItem, whose caller does not wait for it.
  ''' </summary>
  Private Async Sub GetQnADocumentQuestions()
    For Each QnADocumentAnswerViewModel In QnADocumentAnswerViewModelCollection.vmList
      ' Each fetch is awaited before the next begins, so answers fill in one at a time in list
      ' order.
      Await QnADocumentAnswerViewModel.QnADocumentQuestionViewModelCollection.GetItemsByQnADocumentAnswer(QnADocumentAnswerViewModel.QnADocumentAnswer)
    Next
  End Sub

  ''' <summary>
  ''' This supplies localized labels for four fields and returns True for them. Any other name
  ''' returns False, so the calling _Label getter falls back to GetTextString.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case PropertyName
      Case "QnADocumentDsc"
        FormattedValue = GetLanguageString("QnADocumentDsc", "QnA Document Name")
      Case "QnADocumentType"
        FormattedValue = GetLanguageString("QnADocumentType", "QnA Document Type")
      Case "QnADocumentFileName"
        FormattedValue = GetLanguageString("QnADocumentFileName", "QnA Document File")
      Case "QnADocumentAudience"
        FormattedValue = GetLanguageString("QnADocumentAudience", "QnA Document Audience")
      ' An unmatched name leaves FormattedValue as the caller passed it in.
      Case Else
        Return False
    End Select
    Return True
  End Function

  ''' <summary>
  ''' This is the visibility hook used by the _Visible getters, and its result is checked before any
  ''' default rule.
  ''' </summary>
  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
    ' Type and file name are hidden in Edit mode unless the model is newly added. For example,
    ' opening an existing document to edit hides both, while creating a new one shows them.
    If ItemModel Is Nothing OrElse ItemModel.ObjectState <> ObjectStateEnum.Added Then
      If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
        Select Case PropertyName
          Case "QnADocumentType"
            Return CheckVisibilityEnum.False
          Case "QnADocumentFileName"
            Return CheckVisibilityEnum.False
        End Select
      End If
    End If

    'Check for layout Enums
    Select Case PropertyName
      ' The file name depends on the type: no type, or the set-of-answers type, hides it. Any
      ' other type defers to the default rule in QnADocumentFileName_Visible.
      Case "QnADocumentFileName"
        ' A missing type is handled first because the CType below needs a value.
        If QnADocumentType Is Nothing Then Return CheckVisibilityEnum.False
        Select Case CType(QnADocumentType, TortenixEnums.QnADocumentTypeEnum)
          Case TortenixEnums.QnADocumentTypeEnum.QnASetofAnswers
            Return CheckVisibilityEnum.False
          Case Else
            Return CheckVisibilityEnum.UseDefault
        End Select

      Case Else
        Return CheckVisibilityEnum.UseDefault
    End Select
  End Function

  ''' <summary>
  ''' The base handles the change first. A change of type then re-raises
  ''' QnADocumentFileName_Visible, because that property's result depends on the type.
  ''' </summary>
  Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    Select Case PropertyName
      Case "QnADocumentType"
        ' Without this notification, a bound file-name field would keep its old visibility after
        ' the type changes.
        RaisePropertyChanged("QnADocumentFileName_Visible")
    End Select
  End Sub

  ''' <summary>
  ''' The defaults are assigned through the property setters, so they raise notifications and go
  ''' through PropertyModified, and ItemModel must already exist. Audience 1 is formatted as
  ''' "Parent" and type 2 as "Set of Answers".
  ''' </summary>
  Public Overrides Function SetDefaults() As Boolean
    ' Set any default values for a new record here
    QnADocumentAudience = 1
    ' Setting the type also triggers a refresh of the file name's visibility through
    ' PropertyModified.
    QnADocumentType = 2
    Return True
  End Function

  ''' <summary>
  ''' All checks run and each failure overwrites ErrorContext, so only the last failing check's
  ''' message is kept. For example, a missing file name together with an empty name reports only the
  ''' name message.
  ''' </summary>
  Protected Overrides Function OKToSave() As ServerReplyContext
    OKToSave = New ServerReplyContext

    ' The set-of-answers type needs no file. Every other type must have a non-empty file name.
    Select Case CType(QnADocumentType, TortenixEnums.QnADocumentTypeEnum)
      Case TortenixEnums.QnADocumentTypeEnum.QnASetofAnswers
      Case Else
        If QnADocumentFileName = "" Then
          OKToSave.ErrorContext = New ErrorContext("You must select a document filename to upload before saving", "", "")
          OKToSave.Success = False
        End If
    End Select

    ' Zero means no audience bit is set, which is rejected.
    If QnADocumentAudience = 0 Then
      OKToSave.ErrorContext = New ErrorContext("You must select at least one type of Audience", "", "")

      OKToSave.Success = False
    End If

    ' Empty or Nothing both fail this check, because VB compares a Nothing string as equal to "".
    If QnADocumentDsc = "" Then
      OKToSave.ErrorContext = New ErrorContext("You must provide a name for the QnA Document", "", "")

      OKToSave.Success = False
    End If
  End Function

#Region "ToolBars"
  ''' <summary>
  ''' The base builds the menu items first. This class then appends a separator, the answer tools,
  ''' another separator, the question tools, the test tool, and finally the communication tools.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    MyBase.DefineMenuToolBar()
    ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
    ' Each tool's visibility is a lambda that calls ShowToolBarTool with its key, so the button
    ' shows or hides with the current view mode.
    ToolBarItems.Add(
      New ToolBarItem() With {.ToolBarItemKey = "AddAnswer",
                              .ToolBarToolTip = GetLanguageString("AddAnswer_ToolTip", "Add an Answer"),
                              .ButtonPath = "M1.5599976,19.225006L13.84201,19.225006 13.787018,19.369003C13.364014,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.364014,25.608002 13.787018,26.761002L13.84201,26.904999 1.5599976,26.904999C0.69900513,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69900513,19.225006,1.5599976,19.225006z M22.575012,17.796997L22.575012,21.979004 18.393005,21.979004 18.393005,24.630005 22.575012,24.630005 22.575012,28.811996 25.226013,28.811996 25.226013,24.630005 29.40802,24.630005 29.40802,21.979004 25.226013,21.979004 25.226013,17.796997z M23.894012,14.957993C28.371002,14.957993 32,18.585999 32,23.065002 32,27.539001 28.371002,31.169998 23.894012,31.169998 19.416992,31.169998 15.787994,27.539001 15.787994,23.065002 15.787994,18.585999 19.416992,14.957993 23.894012,14.957993z M1.5599976,9.5269928L23.382019,9.5269928C24.243011,9.5269928,24.94101,10.225006,24.94101,11.085007L24.94101,12.354004 24.720001,12.335007C24.446991,12.313995 24.171997,12.302994 23.894012,12.302994 20.186005,12.302994 16.908997,14.188995 14.973999,17.052002L14.876007,17.203995 1.5599976,17.203995C0.69900513,17.203995,0,16.505997,0,15.645004L0,11.085007C0,10.225006,0.69900513,9.5269928,1.5599976,9.5269928z M4.5920105,2.0679932C3.6170044,2.0679932 2.821991,2.8619995 2.821991,3.8379974 2.821991,4.8159943 3.6170044,5.6080017 4.5920105,5.6080017 5.5679932,5.6080017 6.3619995,4.8159943 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.5920105,2.0679932z M1.5599976,0L23.382019,0C24.243011,0,24.94101,0.69799805,24.94101,1.5579987L24.94101,6.1199951C24.94101,6.9819946,24.243011,7.6779938,23.382019,7.6779938L1.5599976,7.6779938C0.69900513,7.6779938,0,6.9819946,0,6.1199951L0,1.5579987C0,0.69799805,0.69900513,0,1.5599976,0z",
                              .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddAnswer")})
    ToolBarItems.Add(
      New ToolBarItem() With {.ToolBarItemKey = "RemoveAnswer",
                              .ToolBarToolTip = GetLanguageString("RemoveAnswer_ToolTip", "Remove an Answer"),
                              .ButtonPath = "M1.5599976,19.225006L13.84198,19.225006 13.786987,19.367996C13.363953,20.522003 13.132996,21.766998 13.132996,23.065002 13.132996,24.363007 13.363953,25.608002 13.786987,26.761002L13.84198,26.904999 1.5599976,26.904999C0.69897461,26.904999,0,26.205002,0,25.345001L0,20.783005C0,19.923004,0.69897461,19.225006,1.5599976,19.225006z M20.942993,18.473007L19.06897,20.348007 22.026001,23.304993 19.06897,26.261993 20.942993,28.136002 23.901001,25.179001 26.857971,28.136002 28.731995,26.261993 25.774963,23.304993 28.731995,20.348007 26.857971,18.473007 23.901001,21.429993z M23.893982,14.957993C28.370972,14.957993 32,18.585999 32,23.065002 32,27.539001 28.370972,31.169998 23.893982,31.169998 19.416992,31.169998 15.787964,27.539001 15.787964,23.065002 15.787964,18.585999 19.416992,14.957993 23.893982,14.957993z M1.5599976,9.5269928L23.381958,9.5269928C24.242981,9.5269928,24.940979,10.225006,24.940979,11.085007L24.940979,12.354004 24.720947,12.334C24.447998,12.313004 24.171997,12.302994 23.893982,12.302994 20.185974,12.302994 16.908997,14.188995 14.973999,17.052002L14.875977,17.205002 1.5599976,17.205002C0.69897461,17.205002,0,16.507004,0,15.645004L0,11.085007C0,10.225006,0.69897461,9.5269928,1.5599976,9.5269928z M4.59198,2.0679932C3.6170044,2.0679932 2.8219604,2.8619995 2.8219604,3.8379974 2.8219604,4.8150024 3.6170044,5.6069946 4.59198,5.6069946 5.5679932,5.6069946 6.3619995,4.8150024 6.3619995,3.8379974 6.3619995,2.8619995 5.5679932,2.0679932 4.59198,2.0679932z M1.5599976,0L23.381958,0C24.242981,0,24.940979,0.69799805,24.940979,1.5579987L24.940979,6.1199951C24.940979,6.9810028,24.242981,7.6779938,23.381958,7.6779938L1.5599976,7.6779938C0.69897461,7.6779938,0,6.9810028,0,6.1199951L0,1.5579987C0,0.69799805,0.69897461,0,1.5599976,0z",
                              .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveAnswer")})
    ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
    ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AddQuestion", .ToolBarToolTip = GetLanguageString("AddQuestion_ToolTip", "Add a Question"), .ButtonPath = "M14.400002,7.4000184L14.400002,11.300009 10.5,11.300009 10.5,14.499989 14.400002,14.499989 14.400002,18.40001 17.599998,18.40001 17.599998,14.499989 21.5,14.499989 21.5,11.300009 17.599998,11.300009 17.599998,7.4000184z M0,0L32,0 32,24.199992 11.099998,24.199992 5.1999969,31.899999 5.1999969,24.199992 0,24.199992z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddQuestion")})
    ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RemoveQuestion", .ToolBarToolTip = GetLanguageString("RemoveQuestion_ToolTip", "Remove a Question"), .ButtonPath = "M9.8999939,10.100009L9.8999939,13.600009 22.100006,13.600009 22.100006,10.100009z M0,0L32,0 32,24.200019 11.100006,24.200019 5.1999817,31.900002 5.1999817,24.200019 0,24.200019z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveQuestion")})
    ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "TestQuestion", .ToolBarToolTip = GetLanguageString("TestQuestion_ToolTip", "Test Question"), .ButtonPath = "M16,11.900001C13.200005,11.900001,10.700005,14.300002,9.4000015,17.9L22.700005,17.9C21.300003,14.400001,18.800003,11.900001,16,11.900001z M16,5.2000041C14.599998,5.2000041 13.400002,6.4000011 13.400002,7.8000026 13.400002,9.2000036 14.599998,10.400001 16,10.400001 17.400002,10.400001 18.599998,9.2000036 18.599998,7.8000026 18.599998,6.3000026 17.400002,5.2000041 16,5.2000041z M0,0L32,0 32,24.200003 11.099998,24.200003 5.2000046,31.9 5.2000046,24.200003 0,24.200003z", .ToolBarItemVisibleAction = Function() ShowToolBarTool("TestQuestion")})
    ' The communication tools are appended after this class's own tools, so they appear at the end
    ' of the toolbar.
    DefineCommunicationTools()
    Return ToolBarItems
  End Function

  ''' <summary>
  ''' For its own keys this method returns a fixed answer based on ViewMode. For any other key it
  ''' returns whatever the base returned.
  ''' </summary>
  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    ShowToolBarTool = MyBase.ShowToolBarTool(ToolBarItemKey)  ' This calls the base so that Menu Tools are handled
    Select Case ToolBarItemKey
      ' The four editing tools are shown only in Edit mode.
      Case "AddAnswer"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
          Return True
        Else
          Return False
        End If
      Case "RemoveAnswer"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
          Return True
        Else
          Return False
        End If
      Case "AddQuestion"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
          Return True
        Else
          Return False
        End If
      Case "RemoveQuestion"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
          Return True
        Else
          Return False
        End If
      ' The test tool is shown only in Lookup mode, the reverse of the editing tools.
      Case "TestQuestion"
        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
          Return True
        Else
          Return False
        End If
    End Select
  End Function
#End Region

End Class
