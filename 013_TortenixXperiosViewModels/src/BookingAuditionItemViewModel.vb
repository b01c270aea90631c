' Wraps one booking audition item record (BookingAuditionItemModel) as a bindable row view model.
' Each stored column gets a read/write property plus _Label, _Visible and _ToolTip companions.
' Each foreign key also gets read-only values taken from a selected lookup item. Every column
' setter follows one pattern: it writes into ItemModel, raises change notifications, marks the
' model, the item and (when attached) the parent collection as modified, and reports the old value
' through PropertyModified. Lookup lists come from the parent collection when there is one;
' otherwise LoadLookupsAsync fetches them through the lookup proxies, and GetItemAsync calls it
' before fetching the record. SaveDataAsync runs the user-code hooks before and after the proxy
' update and clears Modified only when all three steps succeed.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingAuditionItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Public Variables"

    ''' <summary>
    ''' Re-types the base ParentListCollection as BookingAuditionItemViewModelCollection, so callers
    ''' reach its shared lookup lists, VmList, Modified flag and RootViewModel. It is Nothing for a
    ''' standalone item. CType throws if the base reference holds a collection of another type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As BookingAuditionItemViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, BookingAuditionItemViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase. Every column property reads and writes through it, and each
    ''' one treats a Nothing model as "no data" rather than failing. Assigning here replaces the
    ''' whole record at once, which is how GetItemAsync installs a freshly fetched model.
    ''' </summary>
    Public Shadows Property ItemModel As BookingAuditionItemModel
        Get
            Return CType(MyBase.ItemModelBase, BookingAuditionItemModel)
        End Get
        Set(value As BookingAuditionItemModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds an item either inside a collection or standalone. The ParentViewModel assignment
    ''' tolerates a Nothing ParentCollection through ?., but the Attach branch dereferences it. So
    ''' Attach may only be True when a collection is supplied. ItemModel is typed as IBaseModel here
    ''' and is later read back through the BookingAuditionItemModel cast.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As BookingAuditionItemViewModelCollection,
                   ByVal Attach As Boolean,
                   ByVal ItemModel As IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)
        ' This is set first so that the ParentCollection shadow property, used two lines later for
        ' the VmList add, already resolves to this collection.
        MyBase.ParentListCollection = ParentCollection
        ' The item inherits its parent view model from the collection. A standalone item gets
        ' Nothing and later loads its own lookup lists in GetItemAsync, because ParentCollection
        ' is Nothing.
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Attached is stored before any setter can run. Each column setter tests it to decide
        ' whether to raise the collection's Modified flag, so a detached item never touches the
        ' collection.
        MyBase.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        ' The item joins VmList before InitialiseViewModel runs, so initialisation already finds
        ' it inside its collection. Creating the same model twice with Attach True adds two
        ' separate entries.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc is in place before InitialiseViewModel is called, so that call already sees
        ' the final item type.
        MyBase.ItemTypeDsc = "BookingAuditionItems"
        InitialiseViewModel()
    End Sub

#End Region

#Region "LK_functions"

    ''' <summary>
    ''' One field per foreign key, each of the matching lookup view model type. ExamBoardGrade and
    ''' ExamBoardGradeCurrentEstimate get separate fields of the same LKExamBoardGradeViewModel
    ''' type.
    ''' </summary>
    Dim m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Dim m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Dim m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Dim m_Genre_GenreLK As LKGenreViewModel
    Dim m_LearningDuration_LearningDurationLK As LKLearningDurationViewModel
    Dim m_Subject_SubjectLK As LKSubjectViewModel

    ''' <summary>
    ''' A collection-owned item returns its parent's shared list, so all rows see one list. Only a
    ''' standalone item reads the local m_ExamBoardLK. The setter always writes the local field, so
    ''' on an owned item an assignment does not change what this getter returns.
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ExamBoardLK
            End If
            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            ' ChangePropertyValue reports whether the stored list changed. Only then does the item
            ' announce ExamBoard, the foreign-key property whose selector draws on this list, so
            ' bindings re-evaluate the current choice.
            If ChangePropertyValue(m_ExamBoardLK, value, "") Then
                RaisePropertyChanged("ExamBoard")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Local lookup list, read only when there is no ParentCollection. LoadLookupsAsync fills it
    ''' with a new list, and with an empty list when the lookup call fails.
    ''' </summary>
    Dim m_ExamBoardLK As List(Of LKExamBoardViewModel)

    ''' <summary>
    ''' Builds the list a selector should offer. If GetAvailableLK yields a query, its items are
    ''' materialised and returned. Otherwise the full ExamBoardLK is passed to FilterLookup under
    ''' the key "ExamBoard". The result is Nothing only when both sources are Nothing.
    ''' ExamBoard_IsChecked counts and indexes this result, so lookups must be loaded before that
    ''' setter runs.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            Dim query = GetAvailableLK(Of LKExamBoardViewModel)()
            ' ToList materialises a new list on every property read, so callers that index it,
            ' like the IsChecked setters, work on a snapshot rather than the live query.
            If query IsNot Nothing Then Return query.ToList()
            ' Reached only when GetAvailableLK returned Nothing. The key string names the foreign
            ' key on this row that FilterLookup works against.
            If ExamBoardLK IsNot Nothing Then Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same parent-first resolution as ExamBoardLK. A collection-owned item shares the parent's
    ''' grade list, and the local field is read only when standalone.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ExamBoardGradeLK
            End If
            Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            ' A changed grade list raises only ExamBoardGrade, although
            ' ExamBoardGradeCurrentEstimate also selects from the grade lookups.
            If ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Local grade list for standalone items, filled by LoadLookupsAsync and replaced by an empty
    ''' list when the grade lookup call fails.
    ''' </summary>
    Dim m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)

    ''' <summary>
    ''' Both grade keys pick from this one list: ExamBoardGrade_IsChecked and
    ''' ExamBoardGradeCurrentEstimate_IsChecked each take element 0 from it. A change to the
    ''' filtering therefore affects both selectors.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim query = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If query IsNot Nothing Then Return query.ToList()
            ' FilterLookup always receives the "ExamBoardGrade" key here, even when the list feeds
            ' the current-estimate selector.
            If ExamBoardGradeLK IsNot Nothing Then Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Parent-first resolution as for the other lookup lists. A changed local list raises Genre so
    ''' the genre selector re-reads its source.
    ''' </summary>
    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.GenreLK
            End If
            Return m_GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            If ChangePropertyValue(m_GenreLK, value, "") Then
                RaisePropertyChanged("Genre")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Local genre list, used only without a ParentCollection. LoadLookupsAsync sets it to an empty
    ''' list, not Nothing, when the genre call fails.
    ''' </summary>
    Dim m_GenreLK As List(Of LKGenreViewModel)

    ''' <summary>
    ''' Returns the GetAvailableLK result if present, else FilterLookup over GenreLK under the
    ''' "Genre" key, else Nothing. Genre_IsChecked takes element 0 of this result.
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            Dim query = GetAvailableLK(Of LKGenreViewModel)()
            If query IsNot Nothing Then Return query.ToList()
            If GenreLK IsNot Nothing Then Return FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Learning-duration list from the parent collection when owned, from the local field
    ''' otherwise. The setter raises LearningDuration on change.
    ''' </summary>
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LearningDurationLK
            End If
            Return m_LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            If ChangePropertyValue(m_LearningDurationLK, value, "") Then
                RaisePropertyChanged("LearningDuration")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Standalone-only storage for learning-duration lookups, written by LoadLookupsAsync.
    ''' </summary>
    Dim m_LearningDurationLK As List(Of LKLearningDurationViewModel)

    ''' <summary>
    ''' GetAvailableLK result first, then FilterLookup over LearningDurationLK keyed
    ''' "LearningDuration", then Nothing. LearningDuration_IsChecked indexes element 0 of what this
    ''' returns.
    ''' </summary>
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            Dim query = GetAvailableLK(Of LKLearningDurationViewModel)()
            If query IsNot Nothing Then Return query.ToList()
            If LearningDurationLK IsNot Nothing Then Return FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Subject list from the parent collection when owned, otherwise from the local field. A
    ''' changed local list raises Subject.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubjectLK
            End If
            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Local subject list for standalone items. It becomes an empty list if the subject lookup call
    ''' fails.
    ''' </summary>
    Dim m_SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Same three-step resolution as the other Available lists, keyed "Subject". Subject_IsChecked
    ''' relies on a non-Nothing result to count it.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim query = GetAvailableLK(Of LKSubjectViewModel)()
            If query IsNot Nothing Then Return query.ToList()
            If SubjectLK IsNot Nothing Then Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Lookup Properties"

    ''' <summary>
    ''' Read-only projection of the selected exam board's name. The VSEditor attribute carries
    ''' table, column and MaxLength metadata for editors. ?. returns Nothing when
    ''' ExamBoard_ExamBoardLK is Nothing, so an unselected board reads as Nothing rather than
    ''' throwing.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public ReadOnly Property ExamBoard_ExamBoardName As String
        Get
            ' In design mode a constant is returned and no lookup item is read.
            If IsDesignMode Then Return "(ExamBoardName Value)"
            Return ExamBoard_ExamBoardLK?.ExamBoardName
        End Get
    End Property

    ''' <summary>
    ''' A user-code label wins when UserGetLabelDsc reports True, having written strLabel. Otherwise
    ''' the text comes from XperiosLanguage with key "ExamBoardName" and the English fallback. Every
    ''' _Label property in this class follows this two-step resolution.
    ''' </summary>
    Public ReadOnly Property ExamBoard_ExamBoardName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoard_ExamBoardName", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False, Show gives True, and any value outside the three
    ''' named cases gives False. Only Notspecified falls through to the view-mode rule. In Add mode
    ''' the field shows only when a board name is present, and in every other mode it shows.
    ''' Example: Notspecified, Add mode, no board selected, so the name is Nothing and the field is
    ''' hidden.
    ''' </summary>
    Public ReadOnly Property ExamBoard_ExamBoardName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            ' VB's = treats Nothing and "" as equal in string comparison, so an
                            ' unselected board and a board with an empty name both hide the field
                            ' in Add mode.
                            If Me.ExamBoard_ExamBoardName = "" Then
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
    ''' Label for the exam board's Archive column, resolved through UserGetLabelDsc first and then
    ''' the shared "Archive" language key.
    ''' </summary>
    Public ReadOnly Property ExamBoard_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoard_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Returns True for Show, and for Notspecified in Add and in every other view mode. It returns
    ''' False for Hide and for any value outside the three named cases.
    ''' </summary>
    Public ReadOnly Property ExamBoard_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Grade count of the selected exam board, typed Nullable(Of Int32) so that ?. can yield
    ''' Nothing when no board lookup item is present.
    ''' </summary>
    <VSEditor("", "GradeCnt")>
    Public ReadOnly Property ExamBoard_GradeCnt As System.Nullable(Of System.Int32)
        Get
            If IsDesignMode Then Return 1
            Return ExamBoard_ExamBoardLK?.GradeCnt
        End Get
    End Property

    ''' <summary>
    ''' Label resolution for the grade count column: user text if UserGetLabelDsc supplies it, else
    ''' language key "GradeCnt".
    ''' </summary>
    Public ReadOnly Property ExamBoard_GradeCnt_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoard_GradeCnt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code are final. Under Notspecified, Add mode hides the field when
    ''' the count equals zero, and other modes show it. Example: a selected board with GradeCnt 0 in
    ''' Add mode gives False.
    ''' </summary>
    Public ReadOnly Property ExamBoard_GradeCnt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard_GradeCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.ExamBoard_GradeCnt = 0 Then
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
    ''' Description of the grade picked through ExamBoardGrade, read from
    ''' ExamBoardGrade_ExamBoardGradeLK with ?., so it is Nothing until a grade lookup item is
    ''' present.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
        Get
            If IsDesignMode Then Return "(ExamBoardGradeDsc Value)"
            Return ExamBoardGrade_ExamBoardGradeLK?.ExamBoardGradeDsc
        End Get
    End Property

    ''' <summary>
    ''' User label under "ExamBoardGrade_ExamBoardGradeDsc" first, otherwise language key
    ''' "ExamBoardGradeDsc" with fallback "Exam Board Grade".
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in Add mode the description must be non-empty to show; Nothing counts as
    ''' empty in the comparison. Hide, Show and other view modes follow the shared rule.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.ExamBoardGrade_ExamBoardGradeDsc = "" Then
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
    ''' Exam board that owns the selected grade, taken from the grade lookup item. The local copy is
    ''' checked once so the getter reads the lookup property a single time.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGrade_ExamBoard As System.Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lkItem = ExamBoardGrade_ExamBoardGradeLK
            ' Without a selected grade item, Nothing is returned and converted to the Guid
            ' default, rather than throwing on lkItem.ExamBoard.
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.ExamBoard
        End Get
    End Property

    ''' <summary>
    ''' Label for the grade's owning board: user text first, else language key "ExamBoard", the same
    ''' key the ExamBoard foreign key label uses.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGrade_ExamBoard", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible under Show and under Notspecified in every view mode. Hidden under Hide and any
    ''' unlisted user-code result.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Archive label for the grade lookup, keyed "ExamBoardGrade_Archive" for user overrides and
    ''' sharing the "Archive" language key.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGrade_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' True for Show and Notspecified in all view modes, False for Hide and any other result.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Reads the same grade description column as ExamBoardGrade_ExamBoardGradeDsc, but through the
    ''' current-estimate lookup item. The two can therefore show different grades for the one row.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc As String
        Get
            If IsDesignMode Then Return "(ExamBoardGradeDsc Value)"
            Return ExamBoardGradeCurrentEstimate_ExamBoardGradeLK?.ExamBoardGradeDsc
        End Get
    End Property

    ''' <summary>
    ''' The user-override key is specific to the current estimate, but the language fallback reuses
    ''' "ExamBoardGradeDsc". Without an override both grade descriptions carry the same text.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified, the field is hidden while the current-estimate description is
    ''' Nothing or empty. Otherwise the shared Hide/Show rule applies.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc = "" Then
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
    ''' Owning exam board of the current-estimate grade. Like ExamBoardGrade_ExamBoard, it returns
    ''' Nothing, which becomes the Guid default, when no lookup item is selected.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard As System.Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim lkItem = ExamBoardGradeCurrentEstimate_ExamBoardGradeLK
            If lkItem Is Nothing Then Return Nothing
            Return lkItem.ExamBoard
        End Get
    End Property

    ''' <summary>
    ''' User label keyed "ExamBoardGradeCurrentEstimate_ExamBoard", else the shared "ExamBoard"
    ''' language text.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoard", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown for Show and for Notspecified in every mode, hidden for Hide and unlisted results.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Archive label for the current-estimate grade, with its own override key and the shared
    ''' "Archive" language text.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGradeCurrentEstimate_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Same outcome table as the other Archive visibility properties: only Hide or an unlisted
    ''' user-code result hides it.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Genre description from the selected genre lookup item. It is Nothing when Genre_GenreLK is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
    Public ReadOnly Property Genre_GenreDsc As String
        Get
            If IsDesignMode Then Return "(GenreDsc Value)"
            Return Genre_GenreLK?.GenreDsc
        End Get
    End Property

    ''' <summary>
    ''' User override under "Genre_GenreDsc", else language key "GenreDsc" with fallback "Genre".
    ''' </summary>
    Public ReadOnly Property Genre_GenreDsc_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Genre_GenreDsc", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("GenreDsc", "Genre")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Add mode with Notspecified hides the description while it is Nothing or empty. Other modes
    ''' show it unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property Genre_GenreDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.Genre_GenreDsc = "" Then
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
    ''' Sort position of the selected genre. A missing lookup item gives 0 rather than Nothing,
    ''' because the property is a plain Integer.
    ''' </summary>
    <VSEditor("tblGenre", "Position")>
    Public ReadOnly Property Genre_Position As Integer
        Get
            If IsDesignMode Then Return 1
            Dim lkItem = Genre_GenreLK
            ' Example: no genre selected gives lkItem Nothing and a result of 0.
            ' Genre_Position_Visible then hides the field in Add mode, exactly as for a genre
            ' whose Position is really 0.
            If lkItem Is Nothing Then Return 0
            Return lkItem.Position
        End Get
    End Property

    ''' <summary>
    ''' User label under "Genre_Position", else the shared "Position" language key.
    ''' </summary>
    Public ReadOnly Property Genre_Position_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Genre_Position", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified in Add mode the field shows only for a non-zero position. Hide and Show
    ''' override this, and other modes show it.
    ''' </summary>
    Public ReadOnly Property Genre_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.Genre_Position = 0 Then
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
    ''' Archive label for the genre lookup, overridable under "Genre_Archive".
    ''' </summary>
    Public ReadOnly Property Genre_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Genre_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Returns True unless user code reports Hide or a value outside the three named cases.
    ''' </summary>
    Public ReadOnly Property Genre_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Learning-duration description from the selected lookup item, or Nothing when none is
    ''' present.
    ''' </summary>
    <VSEditor("tblLearningDuration", "LearningDurationDsc", MaxLength:=30)>
    Public ReadOnly Property LearningDuration_LearningDurationDsc As String
        Get
            If IsDesignMode Then Return "(LearningDurationDsc Value)"
            Return LearningDuration_LearningDurationLK?.LearningDurationDsc
        End Get
    End Property

    ''' <summary>
    ''' User label under "LearningDuration_LearningDurationDsc", else language key
    ''' "LearningDurationDsc".
    ''' </summary>
    Public ReadOnly Property LearningDuration_LearningDurationDsc_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("LearningDuration_LearningDurationDsc", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LearningDurationDsc", "Learning Duration")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified the description must be non-empty to show. Hide, Show and
    ''' other view modes follow the shared rule.
    ''' </summary>
    Public ReadOnly Property LearningDuration_LearningDurationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration_LearningDurationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.LearningDuration_LearningDurationDsc = "" Then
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
    ''' Sort position of the selected learning duration. It returns 0 when no lookup item is
    ''' present, so "no selection" and "position 0" look alike to the visibility check.
    ''' </summary>
    <VSEditor("tblLearningDuration", "Position")>
    Public ReadOnly Property LearningDuration_Position As Integer
        Get
            If IsDesignMode Then Return 1
            Dim lkItem = LearningDuration_LearningDurationLK
            If lkItem Is Nothing Then Return 0
            Return lkItem.Position
        End Get
    End Property

    ''' <summary>
    ''' User label under "LearningDuration_Position", else the shared "Position" text.
    ''' </summary>
    Public ReadOnly Property LearningDuration_Position_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("LearningDuration_Position", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified a zero position hides the field. Example: nothing selected
    ''' gives position 0, which gives False.
    ''' </summary>
    Public ReadOnly Property LearningDuration_Position_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.LearningDuration_Position = 0 Then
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
    ''' Archive label for learning durations, overridable under "LearningDuration_Archive".
    ''' </summary>
    Public ReadOnly Property LearningDuration_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("LearningDuration_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible for Show and for Notspecified in every view mode, hidden only for Hide or an
    ''' unlisted result.
    ''' </summary>
    Public ReadOnly Property LearningDuration_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' Subject description from the selected subject lookup item, via ?. so it is Nothing when none
    ''' is present.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If IsDesignMode Then Return "(SubjectDsc Value)"
            Return Subject_SubjectLK?.SubjectDsc
        End Get
    End Property

    ''' <summary>
    ''' User label under "Subject_SubjectDsc", else language key "SubjectDsc" with fallback
    ''' "Subject".
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Subject_SubjectDsc", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified the subject description must be non-empty to show. Otherwise
    ''' the shared Hide/Show rule applies.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.Subject_SubjectDsc = "" Then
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
    ''' Resource group of the selected subject, nullable so that both a missing lookup item and a
    ''' subject without a group read as Nothing.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Subject_SubjectLK?.ResourceGroup
        End Get
    End Property

    ''' <summary>
    ''' User label under "Subject_ResourceGroup", else language key "ResourceGroup".
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Subject_ResourceGroup", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Uses Is Nothing rather than an equality test, so in Add mode with Notspecified the field is
    ''' hidden exactly when the nullable has no value.
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.Subject_ResourceGroup Is Nothing Then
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
    ''' Archive label for subjects, overridable under "Subject_Archive".
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Subject_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' True for Show and for Notspecified in all modes, False for Hide and any unlisted result.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "row item"

#Region "Public Variables and Properties"
#Enable Warning BC42353

    ''' <summary>
    ''' Column of the stored record. The getter returns Nothing, the Guid default, when no model is
    ''' loaded. The setter silently ignores writes while ItemModel is Nothing, so values assigned
    ''' before a fetch are lost rather than stored elsewhere.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "AuditionItem")>
    Public Property AuditionItem As System.Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AuditionItem
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.AuditionItem
            ' ChangePropertyValue writes the new value into the model field and reports whether it
            ' differed. Only that result gates the PropertyChanged notification below.
            Dim ChangeModified = ChangePropertyValue(ItemModel.AuditionItem, value, "AuditionItem")
            If ChangeModified Then
                RaisePropertyChanged("AuditionItem")
            End If
            ' This and the following modified-tracking steps run even when the value did not
            ' change. Re-assigning the same Guid raises no PropertyChanged, yet it still marks the
            ' model, the item and, if attached, the collection as modified, and it records
            ' PropertyModified.
            ItemModel.MarkAsModified()
            ' Only attached items touch the collection, which also keeps detached items with a
            ' Nothing ParentCollection from dereferencing it.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' OldValue was captured before ChangePropertyValue ran, so PropertyModified sees the
            ' previous Guid even after the model holds the new one.
            PropertyModified("AuditionItem", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "AuditionItem", else language key "AuditionItem" with fallback "Audition
    ''' Item".
    ''' </summary>
    Public ReadOnly Property AuditionItem_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("AuditionItem", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown for Show and for Notspecified in every view mode. Only Hide or an unlisted user-code
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property AuditionItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' A non-empty UserDefinedToolTip result wins. An empty or Nothing result (both equal "" under
    ''' VB's =) falls back to the language key "AuditionItem_ToolTip".
    ''' </summary>
    Public ReadOnly Property AuditionItem_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("AuditionItem")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("AuditionItem_ToolTip", "Enter Audition Item")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Key of this record. The parameterless GetItemAsync reads it to decide which record to fetch,
    ''' so changing it before a reload changes what gets loaded.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "BookingAuditionItem")>
    Public Property BookingAuditionItem As System.Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.BookingAuditionItem
        End Get
        Set(ByVal value As System.Guid)
            ' Writes are dropped while no model is loaded. The rest of the setter follows the
            ' AuditionItem pattern, including modified-tracking on unchanged values.
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.BookingAuditionItem
            Dim ChangeModified = ChangePropertyValue(ItemModel.BookingAuditionItem, value, "BookingAuditionItem")
            If ChangeModified Then
                RaisePropertyChanged("BookingAuditionItem")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BookingAuditionItem", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "BookingAuditionItem", else the matching language key.
    ''' </summary>
    Public ReadOnly Property BookingAuditionItem_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("BookingAuditionItem", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BookingAuditionItem", "Booking Audition Item")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' True for Show and Notspecified in any view mode, False for Hide or any other result.
    ''' </summary>
    Public ReadOnly Property BookingAuditionItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingAuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' User tooltip first, else language key "BookingAuditionItem_ToolTip".
    ''' </summary>
    Public ReadOnly Property BookingAuditionItem_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("BookingAuditionItem")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("BookingAuditionItem_ToolTip", "Enter Booking Audition Item")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Booking line this item belongs to. Writes follow the shared setter pattern and are ignored
    ''' without a model.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "BookingLineID")>
    Public Property BookingLineID As System.Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.BookingLineID
        End Get
        Set(ByVal value As System.Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.BookingLineID
            Dim ChangeModified = ChangePropertyValue(ItemModel.BookingLineID, value, "BookingLineID")
            If ChangeModified Then
                RaisePropertyChanged("BookingLineID")
                ' On a real change the item also announces BookingLineID_BookingLineIDLK, so any
                ' binding on that name re-reads it together with the key.
                RaisePropertyChanged("BookingLineID_BookingLineIDLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("BookingLineID", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "BookingLineID", else language key with fallback "Booking Line ID".
    ''' </summary>
    Public ReadOnly Property BookingLineID_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("BookingLineID", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BookingLineID", "Booking Line ID")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Visible unless user code returns Hide or a value outside the three named cases.
    ''' </summary>
    Public ReadOnly Property BookingLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BookingLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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
    ''' User tooltip if non-empty, else language key "BookingLineID_ToolTip".
    ''' </summary>
    Public ReadOnly Property BookingLineID_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("BookingLineID")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("BookingLineID_ToolTip", "Enter Booking Line ID")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text column. The VSEditor MaxLength of 100 is metadata only: this setter does not trim
    ''' or check length before storing.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "CurrentlyLearningAt", MaxLength:=100)>
    Public Property CurrentlyLearningAt As String
        Get
            If IsDesignMode Then Return "(CurrentlyLearningAt Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CurrentlyLearningAt
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely. The model keeps its old text and nothing is
            ' marked modified. An empty string is accepted and stored like any other text.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.CurrentlyLearningAt
            Dim ChangeModified = ChangePropertyValue(ItemModel.CurrentlyLearningAt, value, "CurrentlyLearningAt")
            If ChangeModified Then
                RaisePropertyChanged("CurrentlyLearningAt")
                ' Visibility is announced too, because in Add mode CurrentlyLearningAt_Visible
                ' depends on whether this text is empty.
                RaisePropertyChanged("CurrentlyLearningAt_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CurrentlyLearningAt", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "CurrentlyLearningAt", else language key with fallback "Currently Learning
    ''' At".
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("CurrentlyLearningAt", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CurrentlyLearningAt", "Currently Learning At")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified the field shows only once it holds non-empty text. Example: a
    ''' new row with no text is hidden; after "Music School" is set, the setter raises _Visible and
    ''' it shows.
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentlyLearningAt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.CurrentlyLearningAt = "" Then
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
    ''' User tooltip if non-empty, else language key "CurrentlyLearningAt_ToolTip".
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("CurrentlyLearningAt")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CurrentlyLearningAt_ToolTip", "Enter Currently Learning At")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text column with the same rules as CurrentlyLearningAt: Nothing writes are ignored,
    ''' empty text is stored, and MaxLength is not enforced here.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "CurrentTeacherName", MaxLength:=100)>
    Public Property CurrentTeacherName As String
        Get
            If IsDesignMode Then Return "(CurrentTeacherName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.CurrentTeacherName
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.CurrentTeacherName
            Dim ChangeModified = ChangePropertyValue(ItemModel.CurrentTeacherName, value, "CurrentTeacherName")
            If ChangeModified Then
                RaisePropertyChanged("CurrentTeacherName")
                ' _Visible is raised on change because Add-mode visibility turns on the text being
                ' non-empty.
                RaisePropertyChanged("CurrentTeacherName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("CurrentTeacherName", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "CurrentTeacherName", else language key with fallback "Current Teacher
    ''' Name".
    ''' </summary>
    Public ReadOnly Property CurrentTeacherName_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("CurrentTeacherName", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CurrentTeacherName", "Current Teacher Name")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified, hidden while the teacher name is Nothing or empty. Hide, Show
    ''' and other modes follow the shared rule.
    ''' </summary>
    Public ReadOnly Property CurrentTeacherName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.CurrentTeacherName = "" Then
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
    ''' User tooltip if non-empty, else language key "CurrentTeacherName_ToolTip".
    ''' </summary>
    Public ReadOnly Property CurrentTeacherName_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("CurrentTeacherName")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CurrentTeacherName_ToolTip", "Enter Current Teacher Name")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional foreign key to an exam board. The getter maps both a missing model and an empty
    ''' nullable to Nothing, so callers can test HasValue. Writes follow the shared setter pattern
    ''' and accept Nothing to clear the key.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "ExamBoard")>
    Public Property ExamBoard As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamBoard.HasValue = False Then Return Nothing
            Return ItemModel.ExamBoard
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ExamBoard
            Dim ChangeModified = ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard")
            If ChangeModified Then
                ' Three names are raised on change: the key itself, its Add-mode visibility (which
                ' depends on the key having a value), and ExamBoard_ExamBoardLK, so lookup
                ' projections bound through that name refresh.
                RaisePropertyChanged("ExamBoard")
                RaisePropertyChanged("ExamBoard_Visible")
                RaisePropertyChanged("ExamBoard_ExamBoardLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ExamBoard", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "ExamBoard", else language key "ExamBoard" with fallback "Exam Board".
    ''' </summary>
    Public ReadOnly Property ExamBoard_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoard", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional ExamBoard key. It is True exactly when the key has a value.
    ''' </summary>
    Public Property ExamBoard_IsChecked As Boolean
        Get
            Return ExamBoard.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ExamBoard.HasValue

            ' False clears the key through the ExamBoard setter, which raises its own
            ' notifications and marks the record modified. True picks element 0 of
            ' AvailableExamBoardLK even when a board is already chosen, so re-checking resets the
            ' selection to the first entry. Example: available [A, B] with B selected; setting
            ' True selects A.
            If value = False Then
                'Setting value to false resets ExamBoard to its default value
                ExamBoard = Nothing
            Else
                'Setting checbox to 'true' automatically selects the first entry in underlying combobox (if it contains at least 1 entry)
                If AvailableExamBoardLK.Count = 0 Then
                    ' With no boards available the user is told and nothing is assigned. The
                    ' checkbox then still reads False, because ExamBoard has no value.
                    DisplayMessage("Select " & ExamBoard_Label, "No 'Exam Boards' found. Please close this form and define at least one 'Exam Board' in order to select this option")
                Else
                    ' The assignment goes through ExamBoard_ExamBoardLK rather than writing the
                    ' Guid directly, so the selected lookup item and the key are set together.
                    ExamBoard_ExamBoardLK = AvailableExamBoardLK(0)
                    RaisePropertyChanged("ExamBoard_ExamBoardLK")
                End If
            End If
            ' These notifications run on every path, including the no-entries path, so the bound
            ' checkbox reverts to the real HasValue state.
            RaisePropertyChanged("ExamBoard_IsChecked")
            ' raise visible
            RaisePropertyChanged("ExamBoard_Visible")
            ' oldValue is the HasValue state captured before any change, so PropertyModified sees
            ' the checkbox's previous state.
            PropertyModified("ExamBoard_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hide and Show from user code are final. Under Notspecified, Add mode shows the selector only
    ''' once ExamBoard has a value, and other modes always show it. Checking the box in Add mode
    ''' sets a value and raises this property, so the selector appears.
    ''' </summary>
    Public ReadOnly Property ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.ExamBoard Is Nothing Then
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
    ''' User tooltip if non-empty, else language key "ExamBoard_ToolTip".
    ''' </summary>
    Public ReadOnly Property ExamBoard_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ExamBoard")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional foreign key to a grade, with the same getter mapping and setter pattern as
    ''' ExamBoard. Nothing clears it.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "ExamBoardGrade")>
    Public Property ExamBoardGrade As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamBoardGrade.HasValue = False Then Return Nothing
            Return ItemModel.ExamBoardGrade
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ExamBoardGrade
            Dim ChangeModified = ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade")
            If ChangeModified Then
                RaisePropertyChanged("ExamBoardGrade")
                RaisePropertyChanged("ExamBoardGrade_Visible")
                ' ExamBoardGrade_ExamBoardGradeLK is announced on change so the grade description
                ' and owning-board projections re-read.
                RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ExamBoardGrade", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "ExamBoardGrade", else language key with fallback "Exam Board Grade".
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGrade", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ExamBoardGrade. Unchecking clears the key. Checking picks the first
    ''' available grade, replacing any current choice, or shows a message when the list is empty.
    ''' </summary>
    Public Property ExamBoardGrade_IsChecked As Boolean
        Get
            Return ExamBoardGrade.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ExamBoardGrade.HasValue

            If value = False Then
                'Setting value to false resets ExamBoardGrade to its default value
                ExamBoardGrade = Nothing
            Else
                'Setting checbox to 'true' automatically selects the first entry in underlying combobox (if it contains at least 1 entry)
                If AvailableExamBoardGradeLK.Count = 0 Then
                    ' No grades to choose from, so only the message is shown. The key stays as it
                    ' was, and the notifications below still fire.
                    DisplayMessage("Select " & ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
                Else
                    ' Element 0 comes from AvailableExamBoardGradeLK as it stands at this moment,
                    ' so the result depends on the GetAvailableLK or FilterLookup outcome for this
                    ' row.
                    ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
                    RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
            End If
            RaisePropertyChanged("ExamBoardGrade_IsChecked")
            ' raise visible
            RaisePropertyChanged("ExamBoardGrade_Visible")
            PropertyModified("ExamBoardGrade_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Add mode with Notspecified shows the grade selector only after a grade is set; the other
    ''' cases follow the shared rule.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.ExamBoardGrade Is Nothing Then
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
    ''' User tooltip if non-empty, else language key "ExamBoardGrade_ToolTip".
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ExamBoardGrade")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ExamBoardGrade_ToolTip", "Enter Exam Board Grade")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' A second optional grade key on the same row, stored independently of ExamBoardGrade. Setting
    ''' one never changes the other.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "ExamBoardGradeCurrentEstimate")>
    Public Property ExamBoardGradeCurrentEstimate As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamBoardGradeCurrentEstimate.HasValue = False Then Return Nothing
            Return ItemModel.ExamBoardGradeCurrentEstimate
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ExamBoardGradeCurrentEstimate
            Dim ChangeModified = ChangePropertyValue(ItemModel.ExamBoardGradeCurrentEstimate, value, "ExamBoardGradeCurrentEstimate")
            If ChangeModified Then
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate")
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate_Visible")
                ' Raises the current-estimate lookup name, not the ExamBoardGrade one, so only
                ' projections on this key refresh.
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate_ExamBoardGradeLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ExamBoardGradeCurrentEstimate", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "ExamBoardGradeCurrentEstimate", else its own language key with fallback
    ''' "Exam Board Grade Current Estimate".
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamBoardGradeCurrentEstimate", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ExamBoardGradeCurrentEstimate, True exactly when that key has a value.
    ''' </summary>
    Public Property ExamBoardGradeCurrentEstimate_IsChecked As Boolean
        Get
            Return ExamBoardGradeCurrentEstimate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ExamBoardGradeCurrentEstimate.HasValue

            If value = False Then
                'Setting value to false resets ExamBoardGradeCurrentEstimate to its default value
                ExamBoardGradeCurrentEstimate = Nothing
            Else
                'Setting checbox to 'true' automatically selects the first entry in underlying combobox (if it contains at least 1 entry)
                If AvailableExamBoardGradeLK.Count = 0 Then
                    ' The message uses this key's own label text but the same grade list as
                    ' ExamBoardGrade, because both pick from AvailableExamBoardGradeLK.
                    DisplayMessage("Select " & ExamBoardGradeCurrentEstimate_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
                Else
                    ' Takes the first entry of the shared grade list. With ExamBoardGrade also
                    ' checked, both keys start on the same grade until one is changed.
                    ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
                    RaisePropertyChanged("ExamBoardGradeCurrentEstimate_ExamBoardGradeLK")
                End If
            End If
            RaisePropertyChanged("ExamBoardGradeCurrentEstimate_IsChecked")
            ' raise visible
            RaisePropertyChanged("ExamBoardGradeCurrentEstimate_Visible")
            PropertyModified("ExamBoardGradeCurrentEstimate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified, the selector shows only once the current estimate has a
    ''' value. Otherwise the shared rule applies.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.ExamBoardGradeCurrentEstimate Is Nothing Then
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
    ''' User tooltip if non-empty, else language key "ExamBoardGradeCurrentEstimate_ToolTip".
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ExamBoardGradeCurrentEstimate")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate_ToolTip", "Enter Exam Board Grade Current Estimate")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional year stored as Nullable(Of Int32). A missing model or empty value reads as Nothing.
    ''' The setter follows the shared pattern and also raises _Visible.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "ExamYear")>
    Public Property ExamYear As System.Nullable(Of System.Int32)
        Get
            ' Design mode returns a constant without reading the model.
            If IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ExamYear.HasValue = False Then Return Nothing
            Return ItemModel.ExamYear
        End Get
        Set(ByVal value As System.Nullable(Of System.Int32))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.ExamYear
            Dim ChangeModified = ChangePropertyValue(ItemModel.ExamYear, value, "ExamYear")
            If ChangeModified Then
                RaisePropertyChanged("ExamYear")
                RaisePropertyChanged("ExamYear_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ExamYear", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "ExamYear", else language key with fallback "Exam Year".
    ''' </summary>
    Public ReadOnly Property ExamYear_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ExamYear", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ExamYear", "Exam Year")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of ExamYear. There is no lookup to pick from, so only unchecking changes data.
    ''' </summary>
    Public Property ExamYear_IsChecked As Boolean
        Get
            Return ExamYear.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = ExamYear.HasValue

            ' Setting True leaves ExamYear untouched, so the checkbox reads True only after a year
            ' is entered through the ExamYear setter. The notifications below still fire, letting
            ' the bound checkbox re-read the real state.
            If value = False Then
                'Setting value to false resets ExamYear to its default value
                ExamYear = Nothing
            End If

            RaisePropertyChanged("ExamYear_IsChecked")
            ' raise visible
            RaisePropertyChanged("ExamYear_Visible")
            PropertyModified("ExamYear_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ExamYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            ' In Add mode with Notspecified, a year equal to 0 hides the field.
                            ' Example: ExamYear 2024 gives True; ExamYear 0 gives False.
                            If Me.ExamYear = 0 Then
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
    ''' User tooltip if non-empty, else language key "ExamYear_ToolTip".
    ''' </summary>
    Public ReadOnly Property ExamYear_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ExamYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ExamYear_ToolTip", "Enter Exam Year")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional genre foreign key. The getter maps an absent model or empty value to Nothing, and
    ''' the setter follows the shared pattern.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "Genre")>
    Public Property Genre As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Genre.HasValue = False Then Return Nothing
            Return ItemModel.Genre
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.Genre
            Dim ChangeModified = ChangePropertyValue(ItemModel.Genre, value, "Genre")
            If ChangeModified Then
                RaisePropertyChanged("Genre")
                RaisePropertyChanged("Genre_Visible")
                ' Announces Genre_GenreLK on change so the genre description and position
                ' projections refresh.
                RaisePropertyChanged("Genre_GenreLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Genre", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "Genre", else language key "Genre".
    ''' </summary>
    Public ReadOnly Property Genre_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Genre", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Genre. Unchecking clears it. Checking picks element 0 of AvailableGenreLK,
    ''' replacing any current genre, or shows a message when none exist.
    ''' </summary>
    Public Property Genre_IsChecked As Boolean
        Get
            Return Genre.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Genre.HasValue

            If value = False Then
                'Setting value to false resets Genre to its default value
                Genre = Nothing
            Else
                'Setting checbox to 'true' automatically selects the first entry in underlying combobox (if it contains at least 1 entry)
                If AvailableGenreLK.Count = 0 Then
                    DisplayMessage("Select " & Genre_Label, "No 'Genres' found. Please close this form and define at least one 'Genre' in order to select this option")
                Else
                    ' Goes through Genre_GenreLK so the selected lookup item and the Genre key are
                    ' set together.
                    Genre_GenreLK = AvailableGenreLK(0)
                    RaisePropertyChanged("Genre_GenreLK")
                End If
            End If
            RaisePropertyChanged("Genre_IsChecked")
            ' raise visible
            RaisePropertyChanged("Genre_Visible")
            PropertyModified("Genre_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified, the genre selector shows only after a genre is set. Hide and
    ''' Show from user code override this.
    ''' </summary>
    Public ReadOnly Property Genre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.Genre Is Nothing Then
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
    ''' User tooltip if non-empty, else language key "Genre_ToolTip".
    ''' </summary>
    Public ReadOnly Property Genre_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Genre")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Genre_ToolTip", "Enter Genre")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional learning-duration foreign key, with the same getter mapping and setter pattern as
    ''' the other Guid keys.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "LearningDuration")>
    Public Property LearningDuration As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.LearningDuration.HasValue = False Then Return Nothing
            Return ItemModel.LearningDuration
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.LearningDuration
            Dim ChangeModified = ChangePropertyValue(ItemModel.LearningDuration, value, "LearningDuration")
            If ChangeModified Then
                RaisePropertyChanged("LearningDuration")
                RaisePropertyChanged("LearningDuration_Visible")
                ' LearningDuration_LearningDurationLK is raised on change so the duration
                ' description and position projections re-read.
                RaisePropertyChanged("LearningDuration_LearningDurationLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("LearningDuration", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "LearningDuration", else language key with fallback "Learning Duration".
    ''' </summary>
    Public ReadOnly Property LearningDuration_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("LearningDuration", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of LearningDuration: False clears it, True selects the first available
    ''' duration or shows a message when the list is empty.
    ''' </summary>
    Public Property LearningDuration_IsChecked As Boolean
        Get
            Return LearningDuration.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = LearningDuration.HasValue

            If value = False Then
                'Setting value to false resets LearningDuration to its default value
                LearningDuration = Nothing
            Else
                'Setting checbox to 'true' automatically selects the first entry in underlying combobox (if it contains at least 1 entry)
                If AvailableLearningDurationLK.Count = 0 Then
                    DisplayMessage("Select " & LearningDuration_Label, "No 'Learning Durations' found. Please close this form and define at least one 'Learning Duration' in order to select this option")
                Else
                    ' Element 0 of AvailableLearningDurationLK, read after the empty check. The
                    ' two reads each build a fresh list from the same sources.
                    LearningDuration_LearningDurationLK = AvailableLearningDurationLK(0)
                    RaisePropertyChanged("LearningDuration_LearningDurationLK")
                End If
            End If
            RaisePropertyChanged("LearningDuration_IsChecked")
            ' raise visible
            RaisePropertyChanged("LearningDuration_Visible")
            PropertyModified("LearningDuration_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Add mode with Notspecified hides the selector until a duration is set. Other modes show it
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property LearningDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.LearningDuration Is Nothing Then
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
    ''' User tooltip if non-empty, else language key "LearningDuration_ToolTip".
    ''' </summary>
    Public ReadOnly Property LearningDuration_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("LearningDuration")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("LearningDuration_ToolTip", "Enter Learning Duration")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional subject foreign key. A missing model or empty value reads as Nothing, and writes
    ''' follow the shared pattern.
    ''' </summary>
    <VSEditor("tblBookingAuditionItem", "Subject")>
    Public Property Subject As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.Subject.HasValue = False Then Return Nothing
            Return ItemModel.Subject
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing Then Return
            Dim OldValue = ItemModel.Subject
            Dim ChangeModified = ChangePropertyValue(ItemModel.Subject, value, "Subject")
            If ChangeModified Then
                RaisePropertyChanged("Subject")
                RaisePropertyChanged("Subject_Visible")
                ' Subject_SubjectLK is announced on change so the subject description and
                ' resource-group projections refresh.
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Subject", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' User label under "Subject", else language key "Subject".
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Subject", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of Subject. Unchecking clears the key, and checking picks the first available
    ''' subject, replacing any current choice.
    ''' </summary>
    Public Property Subject_IsChecked As Boolean
        Get
            Return Subject.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Subject.HasValue

            If value = False Then
                'Setting value to false resets Subject to its default value
                Subject = Nothing
            Else
                'Setting checbox to 'true' automatically selects the first entry in underlying combobox (if it contains at least 1 entry)
                If AvailableSubjectLK.Count = 0 Then
                    DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
                Else
                    ' Assigns through Subject_SubjectLK so the lookup item and the Subject key
                    ' change together.
                    Subject_SubjectLK = AvailableSubjectLK(0)
                    RaisePropertyChanged("Subject_SubjectLK")
                End If
            End If
            RaisePropertyChanged("Subject_IsChecked")
            ' raise visible
            RaisePropertyChanged("Subject_Visible")
            PropertyModified("Subject_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' In Add mode with Notspecified, the subject selector shows only after a subject is set.
    ''' Otherwise the shared Hide/Show rule applies.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add 'Not visible in Add Mode
                            If Me.Subject Is Nothing Then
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
    ''' User tooltip if non-empty, else language key "Subject_ToolTip".
    ''' </summary>
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Subject")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region "row item commands"


#End Region

#Region "row item functions"

    ''' <summary>
    ''' Delegates to the collection's root, so a standalone item has no root view model and returns
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Fetches only when no model is present. An item that already holds a model gets a fresh
    ''' ServerReplyContext without a server call. The fetch goes through the parameterless
    ''' GetItemAsync, which takes its key from BookingAuditionItem.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

#End Region

#End Region

#Region "overrides"

    ''' <summary>
    ''' Reloads the record identified by the current BookingAuditionItem value, passing the
    ''' dependants mask through unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of ServerReplyContext)
        Return Await GetItemAsync(BookingAuditionItem, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads one record by ID in a fixed order. First the dependants mask is stored. Then
    ''' UpdateRequiredAsync may cancel the load, standalone items load their lookups, BeforeGetItem
    ''' runs, the record is fetched, and linked tables and AfterGetItemAsync follow before Modified
    ''' is cleared.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' The mask is stored before any await, so UpdateRequiredAsync and the later hooks already
        ' see the requested dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask
        'Load Record
        If Await UpdateRequiredAsync() = False Then
            ' When no update is required, a fresh ServerReplyContext is returned and the current
            ' model, lookups and Modified flag are left as they are.
            Return New ServerReplyContext()
        End If
        ' Only standalone items load lookups here. Collection-owned items read the parent's shared
        ' lists, so loading them per row would have no effect on what their getters return.
        If Me.ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Runs after lookups are loaded and before the fetch, so the hook can rely on lookup lists
        ' for standalone items.
        BeforeGetItem()

        ' UseMaster is passed to the proxy for this fetch, and SaveDataAsync passes it the same
        ' way.
        Dim Reply As ServerModelReplyContext(Of BookingAuditionItemModel) = Await New BookingAuditionItemProxy(UseMaster, False).GetBookingAuditionItemModelAsync(ID)
        If Reply.Success Then
            ' A successful call with no model is turned into a failure carrying a "not found"
            ' error, so callers only need to check Success.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext(String.Format("BookingAuditionItem with ID {0} not found", ID), "", "")
                Return Reply.ToServerReplyContext()
            End If

            ' The fetched record replaces the model through the ItemModel setter. After this point
            ' every column property reads the new data.
            ItemModel = Reply.Model

            'Load Linked Tables
            Dim LinkedTablesReply = Await LoadLinkedTablesAsync()
            ' The replies from LoadLinkedTablesAsync and AfterGetItemAsync are not consulted; the
            ' method's result is the fetch reply.
            Dim AfterGetItemReply = Await AfterGetItemAsync()
            ' Cleared last, so modified flags raised while installing the model or inside the
            ' after-load hooks do not leave a freshly loaded record marked dirty.
            Modified = False
        End If

        ' On fetch failure ItemModel is left unchanged and the proxy's failure reply is returned
        ' as is.
        Return Reply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Completes at once with a new ServerReplyContext; there are no linked tables to fetch for
    ''' this item.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Called by GetItemAsync after the model is installed. Here it completes at once with a new
    ''' ServerReplyContext.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Saves in three gated steps: the user-code pre-check, the proxy update of ItemModel, then the
    ''' user-code post-step. The first failing step's reply is returned, and Modified stays True in
    ''' that case.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim ReplyUserCode = Await BeforeUpdateUserCodeAsync()
        ' A failed pre-check stops the save before the proxy is called, so the record is not sent.
        If ReplyUserCode.Success = False Then Return ReplyUserCode

        'Save Record
        Dim Reply = Await New BookingAuditionItemProxy(UseMaster, False).UpdateBookingAuditionItemModelAsync(ItemModel)
        ' A failed update returns the proxy's reply, and AfterUpdateUserCodeAsync does not run.
        If Reply.Success = False Then Return Reply

        ' Runs only after a successful update. A failure here still leaves the server record
        ' updated but keeps Modified set.
        Dim AfterUserCodeReply = Await AfterUpdateUserCodeAsync()
        If AfterUserCodeReply.Success = False Then Return AfterUserCodeReply

        ' Only the item's flag is cleared here. ParentCollection.Modified, raised by the column
        ' setters, is left as it is.
        Modified = False

        ' On success the post-step reply is returned, not the proxy update reply.
        Return AfterUserCodeReply

    End Function

#End Region

#Region "Lookup Loaders"

#End Region

#Region "LK Functions"

    ''' <summary>
    ''' Fills the five lookup lists once per item, in sequence: exam boards, grades, genres,
    ''' learning durations and subjects. Each successful call becomes a list of wrapping lookup view
    ''' models, and a failed call yields an empty list. Through GetItemAsync it runs only for items
    ''' without a ParentCollection, whose getters read these local lists.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Threading.Tasks.Task(Of Boolean)

        ' After the first run the loads are skipped. LoadLookupsCompletedAsync is still awaited on
        ' every call.
        If LookupsLoaded = False Then

            ' The flag is set before the first await, so a second call arriving while loads are in
            ' progress skips them. A failed lookup is never retried, because the flag stays True.
            LookupsLoaded = True


            'Load Lookups

            Dim msgLK_LKExamBoard = Await New ExamBoardProxy(UseMaster, False).ExamBoardLookupAsync("").ConfigureAwait(False)

            ' Each returned model is wrapped in its own LKExamBoardViewModel, so the list holds
            ' view models, one per lookup row, in server order.
            Dim LKExamBoardLK As New List(Of LKExamBoardViewModel)
            If msgLK_LKExamBoard.Success = True Then
                For Each itm In msgLK_LKExamBoard.ModelList
                    LKExamBoardLK.Add(New LKExamBoardViewModel() With {.LKExamBoardModel = itm})
                Next
                ' Goes through the ExamBoardLK setter, which stores the local field and raises
                ' ExamBoard when the list differs.
                ExamBoardLK = LKExamBoardLK
            Else
                ' A failed call leaves an empty list rather than Nothing. AvailableExamBoardLK
                ' then goes on to FilterLookup with no entries, and ExamBoard_IsChecked can show
                ' its "none found" message instead of dereferencing Nothing.
                ExamBoardLK = New List(Of LKExamBoardViewModel)
            End If

            ' The available list and display name are announced after the list is set, so bound
            ' selectors re-read the new entries.
            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")

            ' Grade lookups are loaded once and feed both grade keys.
            Dim msgLK_LKExamBoardGrade = Await New ExamBoardGradeProxy(UseMaster, False).ExamBoardGradeLookupAsync("").ConfigureAwait(False)

            Dim LKExamBoardGradeLK As New List(Of LKExamBoardGradeViewModel)
            If msgLK_LKExamBoardGrade.Success = True Then
                For Each itm In msgLK_LKExamBoardGrade.ModelList
                    LKExamBoardGradeLK.Add(New LKExamBoardGradeViewModel() With {.LKExamBoardGradeModel = itm})
                Next
                ExamBoardGradeLK = LKExamBoardGradeLK
            Else
                ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
            End If

            ' Both the ExamBoardGrade and the ExamBoardGradeCurrentEstimate display names are
            ' announced, since both draw on this one grade list.
            RaisePropertyChanged("AvailableExamBoardGradeLK")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")

            ' Genre lookups follow the same pattern: wrap each model, store through GenreLK, and
            ' use an empty list on failure.
            Dim msgLK_LKGenre = Await New GenreProxy(UseMaster, False).GenreLookupAsync("").ConfigureAwait(False)

            Dim LKGenreLK As New List(Of LKGenreViewModel)
            If msgLK_LKGenre.Success = True Then
                For Each itm In msgLK_LKGenre.ModelList
                    LKGenreLK.Add(New LKGenreViewModel() With {.LKGenreModel = itm})
                Next
                GenreLK = LKGenreLK
            Else
                GenreLK = New List(Of LKGenreViewModel)
            End If

            ' Announced after GenreLK is assigned, so the genre selector and its display name pick
            ' up the new entries.
            RaisePropertyChanged("AvailableGenreLK")
            RaisePropertyChanged("Genre_DisplayName")

            ' Learning-duration lookups, loaded in the same way and stored through
            ' LearningDurationLK.
            Dim msgLK_LKLearningDuration = Await New LearningDurationProxy(UseMaster, False).LearningDurationLookupAsync("").ConfigureAwait(False)

            Dim LKLearningDurationLK As New List(Of LKLearningDurationViewModel)
            If msgLK_LKLearningDuration.Success = True Then
                For Each itm In msgLK_LKLearningDuration.ModelList
                    LKLearningDurationLK.Add(New LKLearningDurationViewModel() With {.LKLearningDurationModel = itm})
                Next
                LearningDurationLK = LKLearningDurationLK
            Else
                LearningDurationLK = New List(Of LKLearningDurationViewModel)
            End If

            ' Refreshes the available durations and the display name once LearningDurationLK holds
            ' the new list.
            RaisePropertyChanged("AvailableLearningDurationLK")
            RaisePropertyChanged("LearningDuration_DisplayName")

            ' Subject lookups come last in the sequence and are stored through SubjectLK, or as an
            ' empty list on failure.
            Dim msgLK_LKSubject = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)

            Dim LKSubjectLK As New List(Of LKSubjectViewModel)
            If msgLK_LKSubject.Success = True Then
                For Each itm In msgLK_LKSubject.ModelList
                    LKSubjectLK.Add(New LKSubjectViewModel() With {.LKSubjectModel = itm})
                Next
                SubjectLK = LKSubjectLK
            Else
                SubjectLK = New List(Of LKSubjectViewModel)
            End If

            ' Announces the subject selector source and display name after SubjectLK is replaced.
            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")

        End If

        ' Awaited whether or not the lookups were loaded on this call, so completion handling runs
        ' for every call.
        Await LoadLookupsCompletedAsync()

        ' Returns True whenever it completes; a failed lookup call is absorbed into an empty list
        ' rather than reported here.
        Return True
    End Function

#End Region

End Class
