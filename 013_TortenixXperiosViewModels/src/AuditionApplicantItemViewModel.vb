' Presents one applicant item row to bound views. Each column of tblAuditionApplicantItem becomes
' a property that reads ItemModel, or the lookup row in LKViewModel when no model is loaded, and
' each has _Label, _Visible and _ToolTip companions; the optional keys also have an _IsChecked
' switch. Setters write into ItemModel through ChangePropertyValue, then flag the model, an
' attached parent collection and this view model as modified. The lists for exam boards, grades,
' genres, learning durations and subjects come from the parent collection when there is one, and
' from LoadLookupsAsync for a standalone item. GetItemAsync fetches the model through
' AuditionApplicantItemProxy, SaveDataAsync writes it back between user-code hooks and refreshes
' the offline copy, and three description properties fetch their text in the background and cache
' it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantItemViewModel
    Inherits ListModifyItemBaseViewModel


#Region " Constructor(s) "
    ''' <summary>
    ''' ItemModel may be Nothing. In that case every getter falls back to the lookup row behind
    ''' LKAuditionApplicantItemViewModel, and every setter does nothing, because each setter body is
    ''' guarded by an ItemModel IsNot Nothing test. ParentCollection may also be Nothing;
    ''' ParentViewModel, RootViewModel and the *LK list getters then all work from this item alone.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As AuditionApplicantItemViewModelCollection, ByVal Attach As Boolean,
                   ByVal ItemModel As IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)

        ' Both parent links are set before Attach is acted on, because the ParentCollection
        ' property reads ParentListCollection back to reach VmList; setting them later would leave
        ' that lookup empty.
        Me.ParentListCollection = ParentCollection
        ' The ?. operator leaves ParentViewModel as Nothing for a standalone item.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' ItemModelBase is the only storage for the model. The typed ItemModel property casts it
        ' on each read, so whatever is stored here decides whether reads succeed or throw.
        Me.ItemModelBase = ItemModel
        ' Stored as given. When the argument is omitted it stays Nothing here, and the getters'
        ' lookup fallback then also yields Nothing until another lookup view model is assigned.
        Me.LKViewModel = LKViewModel
        ' Attached is read by every setter and decides whether ParentCollection.Modified is raised
        ' as well. An item built with Attach False never flags its collection.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Attach must only be True when a collection is passed in, because the item then adds
        ' itself to that collection's VmList.
        If Attach Then Me.ParentCollection.VmList.Add(Me)

        ' Set ItemTypeDsc for UserSettings Table
        Me.ItemTypeDsc = "AuditionApplicantItems"

        ' Called last, once the parent links, model, lookup view model, flags and ItemTypeDsc are
        ' all assigned.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Supplies an empty lookup view model of the type that LKAuditionApplicantItemViewModel casts
    ''' LKViewModel to.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' The fresh LKAuditionApplicantItemModel gives LKAuditionApplicantItemViewModel a model
        ' object to read columns from, rather than a lookup view model with nothing behind it.
        Dim LKVM As New LKAuditionApplicantItemViewModel()
        LKVM.LKAuditionApplicantItemModel = New LKAuditionApplicantItemModel()
        ' Overwrites whatever LKViewModel the constructor stored, so after this runs the getters'
        ' fallback reads this empty lookup row.
        Me.LKViewModel = LKVM
    End Sub

#End Region

#Region " Fields "

    ''' <summary>
    ''' Local lookup lists, filled by LoadLookupsAsync. When ParentCollection is set, the matching
    ''' *LK getters return the collection's lists instead, so these matter only for a standalone
    ''' item.
    ''' </summary>
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_GenreLK As List(Of LKGenreViewModel)
    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Single lookup entries, one per foreign key. The grade and the current-estimate grade each
    ''' have their own field of the same LKExamBoardGradeViewModel type, so the two selections are
    ''' held apart even though they come from one list.
    ''' </summary>
    Private m_AuditionItem_AuditionItemLK As LKAuditionItemViewModel
    Private m_ExamBoard_ExamBoardLK As LKExamBoardViewModel
    Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Private m_ExamBoardGradeCurrentEstimate_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Private m_Genre_GenreLK As LKGenreViewModel
    Private m_LearningDuration_LearningDurationLK As LKLearningDurationViewModel
    Private m_Subject_SubjectLK As LKSubjectViewModel
    ''' <summary>
    ''' Caches for the three description texts that are fetched in the background. Nothing means
    ''' "not fetched yet", and it is exactly this Nothing that makes the matching getter start
    ''' another fetch; a fetched empty string counts as cached.
    ''' </summary>
    Private m_ExamBoardGradeDsc As String = Nothing
    Private m_ExamBoardGradeCurrentEstimateDsc As String = Nothing
    Private m_AuditionItemDsc As String = Nothing

#End Region

#Region " Properties "

    ''' <summary>
    ''' Typed view of ParentListCollection. The constructor, every setter and every *LK getter go
    ''' through it, so it is read far more often than it is set.
    ''' </summary>
    Public ReadOnly Property ParentCollection As AuditionApplicantItemViewModelCollection
        Get
            ' CType gives Nothing for a standalone item, and throws InvalidCastException if
            ' ParentListCollection holds another collection type.
            Return CType(Me.ParentListCollection, AuditionApplicantItemViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The setter writes ItemModelBase directly and bypasses all change tracking. GetItemAsync
    ''' relies on this when it installs a freshly loaded model without marking anything as modified.
    ''' </summary>
    Public Property ItemModel As AuditionApplicantItemModel
        Get
            ' Casts the shared base model. It throws InvalidCastException if ItemModelBase holds a
            ' different model type.
            Return CType(ItemModelBase, AuditionApplicantItemModel)
        End Get
        Set(value As AuditionApplicantItemModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the AuditionApplicant column of
    ''' tblAuditionApplicantItem. The property holds the key of the applicant this item belongs to,
    ''' as a non-nullable Guid.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "AuditionApplicant")>
    Public Property AuditionApplicant As Guid
        Get
            ' Values are read in this order: the designer placeholder, then ItemModel, then the
            ' lookup row's column. When neither model exists, Nothing converts to Guid.Empty.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.AuditionApplicant
            ' GetValue looks the column up by the string given. A misspelt column name compiles
            ' without complaint, and only shows up when this fallback path runs.
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid)("AuditionApplicant")
            Return Nothing
        End Get
        Set(value As Guid)
            ' With no ItemModel the assignment is dropped: nothing is stored, no change is raised
            ' and no flag is set. A bound editor showing a lookup-only row therefore cannot change
            ' it.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.AuditionApplicant
                ' The bookkeeping after this If runs on every assignment, even when
                ' ChangePropertyValue reports no change. Assigning the current value again still
                ' marks the model, the attached collection and this view model as modified.
                If ChangePropertyValue(ItemModel.AuditionApplicant, value, "AuditionApplicant") Then
                    RaisePropertyChanged("AuditionApplicant")

                    ' The linked lookup binding is refreshed along with the key.
                    RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                End If
                ' The flags are set in this order: model, then collection, then view model. The
                ' view-model flag is the one that SaveDataAsync and GetItemAsync later clear.
                ItemModel.MarkAsModified()
                ' Only an attached item flags its collection as modified.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                ' OldValue is read before the change, so PropertyModified receives the previous
                ' value.
                PropertyModified(Of Guid)("AuditionApplicant", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuditionApplicant_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins. Otherwise the language string for this key is used, with
            ' the English text as the fallback.
            If Not UserGetLabelDsc("AuditionApplicant", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Key fields such as this one take no value-based branch, because their getters use the plain
    ''' Guid type.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible() As Boolean
        Get
            ' With nothing specified, this field is visible in every view mode, whatever its
            ' value.
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only a Case Else, so ViewMode is called but its result
                    ' never changes the outcome. Whatever the mode, Notspecified means visible
                    ' here.
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                ' Covers any CheckVisibilityEnum value other than the three named above, and hides
                ' the field for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The user tooltip is looked up under the bare property name, while the language fallback uses
    ''' the property name with _ToolTip appended, so the two stores use different keys for the same
    ''' field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AuditionApplicant")
            ' An empty user tooltip falls back to the language string.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AuditionApplicant_ToolTip", "Enter Audition Applicant")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Primary key of this row. The parameterless GetItemAsync reloads by it, and UpdateLKDataAsync
    ''' writes it into the offline copy or deletes by it.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "AuditionApplicantItem")>
    Public Property AuditionApplicantItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.AuditionApplicantItem
            ' In the lookup row this item's key is stored under "ID", not "AuditionApplicantItem".
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' Unlike the foreign-key setters, this one raises no _LK or _Visible name. Only the
            ' key itself is re-notified, while the usual modified bookkeeping still runs.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.AuditionApplicantItem
                If ChangePropertyValue(ItemModel.AuditionApplicantItem, value, "AuditionApplicantItem") Then
                    RaisePropertyChanged("AuditionApplicantItem")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("AuditionApplicantItem", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuditionApplicantItem_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Example: when no user label exists and there is no translation for
            ' "AuditionApplicantItem", the label reads "Audition Applicant Item".
            If Not UserGetLabelDsc("AuditionApplicantItem", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AuditionApplicantItem", "Audition Applicant Item")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionApplicantItem_Visible() As Boolean
        Get
            ' Same rules as AuditionApplicant_Visible: only user code can hide the key, and
            ' ViewMode has no effect.
            Select Case UserCodeCheckVisibility("AuditionApplicantItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicantItem_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AuditionApplicantItem")
            ' Example: with no user tooltip and no translation, the tooltip reads "Enter Audition
            ' Applicant Item".
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AuditionApplicantItem_ToolTip", "Enter Audition Applicant Item")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Key of the audition item this applicant row answers. AuditionItemDsc, GetAuditionItemAsync
    ''' and EnsureAuditionItem_AuditionItemLKLoadedAsync all look the item up by this value.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "AuditionItem")>
    Public Property AuditionItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.AuditionItem
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid)("AuditionItem")
            Return Nothing
        End Get
        Set(value As Guid)
            ' A new AuditionItem does not reset m_AuditionItemDsc. AuditionItemDsc therefore keeps
            ' returning the text cached for the earlier key until this object is replaced.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.AuditionItem
                If ChangePropertyValue(ItemModel.AuditionItem, value, "AuditionItem") Then
                    RaisePropertyChanged("AuditionItem")

                    ' Notifies the AuditionItem_AuditionItemLK name, so a binding on the selected
                    ' audition item lookup reads it again after the key moves.
                    RaisePropertyChanged("AuditionItem_AuditionItemLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("AuditionItem", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AuditionItem_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Visible() As Boolean
        Get
            ' The value is not considered here: even an empty key stays visible in View mode
            ' unless user code says Hide.
            Select Case UserCodeCheckVisibility("AuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionItem_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AuditionItem")
            ' Example: with no user tooltip and no translation, the tooltip reads "Enter Audition
            ' Item".
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AuditionItem_ToolTip", "Enter Audition Item")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Free text. The attribute's MaxLength of 100 is metadata for the editor; the setter itself
    ''' neither trims nor checks length, so longer text reaches ItemModel as given.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "CurrentlyLearningAt", MaxLength:=100)>
    Public Property CurrentlyLearningAt As String
        Get
            ' Design-mode sample text, so a designer surface shows something in the field without
            ' any data loaded.
            If Bootstrapper.IsDesignMode Then Return "(CurrentlyLearningAt Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.CurrentlyLearningAt
            ' Read as String from the lookup row when no model is present, so list views built on
            ' lookup rows still show the text.
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of String)("CurrentlyLearningAt")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored: the field keeps its text and nothing is marked modified.
            ' Assign "" to clear the text.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.CurrentlyLearningAt
                ' The modified bookkeeping below this If runs whether or not the text actually
                ' changed. For example, assigning "abc" when the text is already "abc" still marks
                ' the model, the collection and this view model as modified.
                If ChangePropertyValue(ItemModel.CurrentlyLearningAt, value, "CurrentlyLearningAt") Then
                    RaisePropertyChanged("CurrentlyLearningAt")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("CurrentlyLearningAt", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CurrentlyLearningAt_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Example: with no user label and no translation, this returns "Currently Learning
            ' At".
            If Not UserGetLabelDsc("CurrentlyLearningAt", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CurrentlyLearningAt", "Currently Learning At")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Text fields are hidden in View mode when blank, but in Modify or any other mode they remain
    ''' visible, so an empty field can still be filled in.
    ''' </summary>
    Public ReadOnly Property CurrentlyLearningAt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentlyLearningAt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        ' Only View mode looks at the value. Every other ViewMode falls to Case
                        ' Else and shows the field.
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic, Nothing = "" is True, so both missing and empty
                            ' text hide the field in View mode.
                            If CurrentlyLearningAt = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CurrentlyLearningAt_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CurrentlyLearningAt")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CurrentlyLearningAt_ToolTip", "Enter Currently Learning At")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Works like CurrentlyLearningAt: a 100-character limit in the attribute, Nothing assignments
    ''' ignored, and blank text hidden in View mode.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "CurrentTeacherName", MaxLength:=100)>
    Public Property CurrentTeacherName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CurrentTeacherName Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.CurrentTeacherName
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of String)("CurrentTeacherName")
            Return Nothing
        End Get
        Set(value As String)
            ' Example: assigning Nothing while the name is "abc" leaves "abc" in place and
            ' Modified untouched, while assigning "" clears the name and sets every modified flag.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.CurrentTeacherName
                If ChangePropertyValue(ItemModel.CurrentTeacherName, value, "CurrentTeacherName") Then
                    RaisePropertyChanged("CurrentTeacherName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("CurrentTeacherName", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property CurrentTeacherName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("CurrentTeacherName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("CurrentTeacherName", "Current Teacher Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property CurrentTeacherName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: in View mode, a name of "" or Nothing returns False and any
                            ' non-empty name returns True.
                            If CurrentTeacherName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CurrentTeacherName_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CurrentTeacherName")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CurrentTeacherName_ToolTip", "Enter Current Teacher Name")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional foreign key to an exam board. Nothing means no board is chosen, which
    ''' ExamBoard_IsChecked reports as unchecked and which hides the field in View mode.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "ExamBoard")>
    Public Property ExamBoard As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If expression returns the model value either way. A null model value passes
            ' through as an empty Guid?, not as a zero Guid.
            If Me.ItemModel IsNot Nothing Then Return If(ItemModel.ExamBoard Is Nothing, CType(Nothing, Guid?), ItemModel.ExamBoard)
            ' Read as Guid? to match the nullable key, so an empty column in the lookup row keeps
            ' the "not chosen" meaning.
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("ExamBoard")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Unlike the String setters, Nothing is accepted here; assigning it clears the board,
            ' and ExamBoard_IsChecked relies on that.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ExamBoard
                If ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard") Then
                    RaisePropertyChanged("ExamBoard")
                    ' _Visible is raised because, in View mode, visibility depends on whether a
                    ' value is set.
                    RaisePropertyChanged("ExamBoard_Visible")

                    RaisePropertyChanged("ExamBoard_ExamBoardLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("ExamBoard", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoard_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Example: with no user label and no translation, this returns "Exam Board". The
            ' ExamBoard_IsChecked message title then reads "Select Exam Board".
            If Not UserGetLabelDsc("ExamBoard", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Checked whenever an exam board is chosen. Setting it adds or clears the choice.
    ''' </summary>
    Public Property ExamBoard_IsChecked() As Boolean
        Get
            ' Reads through ExamBoard, so it follows the same order as that getter: design mode,
            ' then model, then lookup row. In design mode the getter returns a parsed key, so the
            ' box shows checked.
            Return ExamBoard IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (ExamBoard IsNot Nothing)
            ' Unchecking clears ExamBoard. Checking picks the first available board. With no
            ' boards available, it shows a message and leaves ExamBoard as Nothing.
            If value = False Then
                ' Goes through the ExamBoard setter, so the model, collection and view-model flags
                ' are all set, and ExamBoard_Visible and ExamBoard_ExamBoardLK are raised there
                ' when the value changes.
                ExamBoard = Nothing
            ElseIf AvailableExamBoardLK.Count = 0 Then
                ' The message title joins "Select " with the current label, so a user-defined
                ' label also appears in the title.
                BaseViewModel.DisplayMessage("Select " & ExamBoard_Label, "No 'Exam Boards' found. Please close this form and define at least one 'Exam Board' in order to select this option")
            Else
                ' The first entry of the filtered list becomes the selection. For example, with
                ' three boards available, board index 0 is chosen.
                ExamBoard_ExamBoardLK = AvailableExamBoardLK(0)
                RaisePropertyChanged("ExamBoard_ExamBoardLK")
            End If
            ' Raised on every branch. If no board could be chosen, the checkbox reads back False
            ' from the getter and unticks itself.
            RaisePropertyChanged("ExamBoard_IsChecked")
            ' ExamBoard_Visible is raised on every branch, because in View mode visibility follows
            ' whether a board is now set.
            RaisePropertyChanged("ExamBoard_Visible")
            ' OldValue is the checked state before this change.
            PropertyModified(Of Boolean)("ExamBoard_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExamBoard_Visible() As Boolean
        Get
            ' Hide and Show from user code override everything. Notspecified defers to ViewMode,
            ' and any other result hides the field.
            Select Case UserCodeCheckVisibility("ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an unset board hides the field. In any other mode the
                            ' field is shown so it can be filled in.
                            If ExamBoard Is Nothing Then Return False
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
    ''' Example: with no user tooltip and no translation, the tooltip reads "Enter Exam Board".
    ''' </summary>
    Public ReadOnly Property ExamBoard_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamBoard")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional grade key. It draws on the same AvailableExamBoardGradeLK as
    ''' ExamBoardGradeCurrentEstimate, and its description text is also fetched separately by
    ''' ExamBoardGradeDsc.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "ExamBoardGrade")>
    Public Property ExamBoardGrade As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return If(ItemModel.ExamBoardGrade Is Nothing, CType(Nothing, Guid?), ItemModel.ExamBoardGrade)
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("ExamBoardGrade")
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ExamBoardGrade
                If ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then
                    RaisePropertyChanged("ExamBoardGrade")
                    ' Raised only when the value really changed, so the View-mode test in
                    ' ExamBoardGrade_Visible is re-evaluated just when it could give a different
                    ' answer.
                    RaisePropertyChanged("ExamBoardGrade_Visible")

                    RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("ExamBoardGrade", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoardGrade_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGrade", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Behaves like ExamBoard_IsChecked, but draws on the grade list, which is filtered under the
    ''' name "ExamBoardGrade".
    ''' </summary>
    Public Property ExamBoardGrade_IsChecked() As Boolean
        Get
            Return ExamBoardGrade IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (ExamBoardGrade IsNot Nothing)
            If value = False Then
                ' Clears only ExamBoardGrade. ExamBoardGradeCurrentEstimate keeps its own value,
                ' even though both come from one list.
                ExamBoardGrade = Nothing
            ElseIf AvailableExamBoardGradeLK.Count = 0 Then
                ' The current estimate shows the same "No 'Exam Board Grades' found" text below,
                ' because both keys draw on one grade list.
                BaseViewModel.DisplayMessage("Select " & ExamBoardGrade_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
            Else
                ' Index 0 is the first grade in whatever order the list arrives; no sorting
                ' happens here. For example, with grades in the order X, Y, Z, grade X is chosen.
                ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
                RaisePropertyChanged("ExamBoardGrade_ExamBoardGradeLK")
            End If
            RaisePropertyChanged("ExamBoardGrade_IsChecked")
            RaisePropertyChanged("ExamBoardGrade_Visible")
            PropertyModified(Of Boolean)("ExamBoardGrade_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExamBoardGrade_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: in View mode with no grade chosen this returns False. After
                            ' the checkbox picks grade X it returns True, and the setter raised
                            ' this property so bindings see the change.
                            If ExamBoardGrade Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamBoardGrade")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ExamBoardGrade_ToolTip", "Enter Exam Board Grade")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' A second grade key that is independent of ExamBoardGrade. It is picked from the same grade
    ''' list, but it is stored, checked and described separately.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "ExamBoardGradeCurrentEstimate")>
    Public Property ExamBoardGradeCurrentEstimate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return If(ItemModel.ExamBoardGradeCurrentEstimate Is Nothing, CType(Nothing, Guid?), ItemModel.ExamBoardGradeCurrentEstimate)
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("ExamBoardGradeCurrentEstimate")
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ExamBoardGradeCurrentEstimate
                ' Only the estimate's own names are raised here; bindings on ExamBoardGrade and
                ' its _Visible are not notified.
                If ChangePropertyValue(ItemModel.ExamBoardGradeCurrentEstimate, value, "ExamBoardGradeCurrentEstimate") Then
                    RaisePropertyChanged("ExamBoardGradeCurrentEstimate")
                    RaisePropertyChanged("ExamBoardGradeCurrentEstimate_Visible")

                    RaisePropertyChanged("ExamBoardGradeCurrentEstimate_ExamBoardGradeLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("ExamBoardGradeCurrentEstimate", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate", "Exam Board Grade Current Estimate")
            Return LabelDsc
        End Get
    End Property
    Public Property ExamBoardGradeCurrentEstimate_IsChecked() As Boolean
        Get
            Return ExamBoardGradeCurrentEstimate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (ExamBoardGradeCurrentEstimate IsNot Nothing)
            If value = False Then
                ' Clears only the estimate and leaves ExamBoardGrade as it is.
                ExamBoardGradeCurrentEstimate = Nothing
            ElseIf AvailableExamBoardGradeLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ExamBoardGradeCurrentEstimate_Label, "No 'Exam Board Grades' found. Please close this form and define at least one 'Exam Board Grade' in order to select this option")
            Else
                ' The current estimate is picked from the same grade list as ExamBoardGrade.
                ExamBoardGradeCurrentEstimate_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
                RaisePropertyChanged("ExamBoardGradeCurrentEstimate_ExamBoardGradeLK")
            End If
            RaisePropertyChanged("ExamBoardGradeCurrentEstimate_IsChecked")
            RaisePropertyChanged("ExamBoardGradeCurrentEstimate_Visible")
            PropertyModified(Of Boolean)("ExamBoardGradeCurrentEstimate_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Depends only on the estimate key, not on whether ExamBoardGrade is
                            ' set.
                            If ExamBoardGradeCurrentEstimate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamBoardGradeCurrentEstimate")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ExamBoardGradeCurrentEstimate_ToolTip", "Enter Exam Board Grade Current Estimate")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Plain Integer year with no range check in this class, so any value, including 0 or a
    ''' negative number, is stored as given.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "ExamYear")>
    Public Property ExamYear As Integer
        Get
            ' Placeholder year shown in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then Return ItemModel.ExamYear
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Integer)("ExamYear")
            ' Nothing converts to 0 for an Integer, which ExamYear_Visible treats as not entered.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Unlike the nullable keys, this setter raises no ExamYear_Visible. For example,
            ' setting 2024 when the year is 0 raises only ExamYear, and View-mode visibility
            ' changes only when a binding next reads ExamYear_Visible.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Integer = Me.ItemModel.ExamYear
                If ChangePropertyValue(ItemModel.ExamYear, value, "ExamYear") Then
                    RaisePropertyChanged("ExamYear")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("ExamYear", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ExamYear_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamYear", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamYear", "Exam Year")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Year 0 counts as not entered.
                            If ExamYear = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamYear_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ExamYear")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ExamYear_ToolTip", "Enter Exam Year")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional genre key. Genre_GenreDsc and Genre_Position are read from the genre lookup
    ''' selected for it.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "Genre")>
    Public Property Genre As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return If(ItemModel.Genre Is Nothing, CType(Nothing, Guid?), ItemModel.Genre)
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("Genre")
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.Genre
                If ChangePropertyValue(ItemModel.Genre, value, "Genre") Then
                    RaisePropertyChanged("Genre")
                    RaisePropertyChanged("Genre_Visible")

                    RaisePropertyChanged("Genre_GenreLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("Genre", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Genre_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Genre", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Genre", "Genre")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Example: with genres A, B and C available and none set, checking the box picks A. Unchecking
    ''' it then clears Genre, and the getter reads False.
    ''' </summary>
    Public Property Genre_IsChecked() As Boolean
        Get
            Return Genre IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (Genre IsNot Nothing)
            If value = False Then
                Genre = Nothing
            ElseIf AvailableGenreLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Genre_Label, "No 'Genres' found. Please close this form and define at least one 'Genre' in order to select this option")
            Else
                ' Picks the first entry of AvailableGenreLK, which may come from GetAvailableLK or
                ' from the filtered GenreLK.
                Genre_GenreLK = AvailableGenreLK(0)
                RaisePropertyChanged("Genre_GenreLK")
            End If
            RaisePropertyChanged("Genre_IsChecked")
            RaisePropertyChanged("Genre_Visible")
            PropertyModified(Of Boolean)("Genre_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Genre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing genre hides the field in View mode; in any other mode the
                            ' field is shown so a genre can be picked.
                            If Genre Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Genre_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Genre")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Genre_ToolTip", "Enter Genre")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional learning duration key. LearningDuration_LearningDurationDsc and
    ''' LearningDuration_Position are read from its selected lookup.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "LearningDuration")>
    Public Property LearningDuration As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return If(ItemModel.LearningDuration Is Nothing, CType(Nothing, Guid?), ItemModel.LearningDuration)
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("LearningDuration")
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.LearningDuration
                If ChangePropertyValue(ItemModel.LearningDuration, value, "LearningDuration") Then
                    RaisePropertyChanged("LearningDuration")
                    RaisePropertyChanged("LearningDuration_Visible")

                    RaisePropertyChanged("LearningDuration_LearningDurationLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("LearningDuration", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LearningDuration_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LearningDuration", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LearningDuration", "Learning Duration")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Picks the first entry of AvailableLearningDurationLK when ticked, and clears
    ''' LearningDuration when unticked.
    ''' </summary>
    Public Property LearningDuration_IsChecked() As Boolean
        Get
            Return LearningDuration IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (LearningDuration IsNot Nothing)
            If value = False Then
                LearningDuration = Nothing
            ElseIf AvailableLearningDurationLK.Count = 0 Then
                ' Example: when the learning duration list loaded empty, ticking shows this
                ' message, LearningDuration stays Nothing, and the box reads back unticked.
                BaseViewModel.DisplayMessage("Select " & LearningDuration_Label, "No 'Learning Durations' found. Please close this form and define at least one 'Learning Duration' in order to select this option")
            Else
                LearningDuration_LearningDurationLK = AvailableLearningDurationLK(0)
                RaisePropertyChanged("LearningDuration_LearningDurationLK")
            End If
            RaisePropertyChanged("LearningDuration_IsChecked")
            RaisePropertyChanged("LearningDuration_Visible")
            PropertyModified(Of Boolean)("LearningDuration_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property LearningDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If LearningDuration Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LearningDuration_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LearningDuration")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("LearningDuration_ToolTip", "Enter Learning Duration")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Optional subject key. Subject_SubjectDsc and Subject_ResourceGroup are read from the subject
    ''' lookup selected for it.
    ''' </summary>
    <VSEditor("tblAuditionApplicantItem", "Subject")>
    Public Property Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return If(ItemModel.Subject Is Nothing, CType(Nothing, Guid?), ItemModel.Subject)
            If LKAuditionApplicantItemViewModel IsNot Nothing Then Return LKAuditionApplicantItemViewModel.GetValue(Of Guid?)("Subject")
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.Subject
                If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                    RaisePropertyChanged("Subject")
                    RaisePropertyChanged("Subject_Visible")

                    RaisePropertyChanged("Subject_SubjectLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("Subject", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Subject", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Follows the same tick, pick-first and untick-to-clear rules as the other _IsChecked
    ''' properties, drawing on AvailableSubjectLK.
    ''' </summary>
    Public Property Subject_IsChecked() As Boolean
        Get
            Return Subject IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = (Subject IsNot Nothing)
            If value = False Then
                Subject = Nothing
            ElseIf AvailableSubjectLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
            Else
                Subject_SubjectLK = AvailableSubjectLK(0)
                RaisePropertyChanged("Subject_SubjectLK")
            End If
            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")
            PropertyModified(Of Boolean)("Subject_IsChecked", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Subject Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Subject")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            Return ToolTip
        End Get
    End Property
#End Region

#Region " Lookup Model Objects "

    ''' <summary>
    ''' CType gives Nothing when LKViewModel is Nothing, and throws InvalidCastException when it
    ''' holds another type.
    ''' </summary>
    Public ReadOnly Property LKAuditionApplicantItemViewModel As LKAuditionApplicantItemViewModel
        Get
            ' Every getter that falls back to the lookup row goes through this cast, so an
            ' LKViewModel of the wrong type fails on the first such read rather than when it is
            ' assigned.
            Return CType(Me.LKViewModel, LKAuditionApplicantItemViewModel)
        End Get
    End Property

#End Region

#Region " RootViewModel "

    ''' <summary>
    ''' A standalone item has no root. Otherwise the root is taken from the collection.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            ' CType throws InvalidCastException if the collection's root does not implement
            ' IUpdateableViewModel.
            Return CType(ParentCollection.RootViewModel, IUpdateableViewModel)
        End Get
    End Property

#End Region

#Region " Lookup Properties "

    ''' <summary>
    ''' Inside a collection this returns the list shared through ParentCollection and ignores the
    ''' local field. The setter writes only the local field, so an assignment here only takes effect
    ''' for a standalone item.
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' Example: an item in a collection whose ExamBoardLK holds 4 boards reads those 4
            ' here, even if m_ExamBoardLK holds a different list or Nothing.
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardLK
            Return m_ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            If MyBase.ChangePropertyValue(m_ExamBoardLK, value, "") Then
                ' Raises "ExamBoard" so bindings resolve the selected board against the new list.
                RaisePropertyChanged("ExamBoard")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A list from GetAvailableLK, when one is returned, replaces the filtered list entirely. The
    ''' result is Nothing while no list is loaded.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK() As List(Of LKExamBoardViewModel)
        Get
            ' ToList builds a new List from the sequence, so callers such as the _IsChecked
            ' setters can index it with (0) and read Count.
            Dim VMList As IEnumerable(Of LKExamBoardViewModel) = GetAvailableLK(Of LKExamBoardViewModel)()
            If VMList IsNot Nothing Then Return VMList.ToList
            ' Before LoadLookupsAsync or the collection supplies a list, callers get Nothing here,
            ' not an empty list.
            If ExamBoardLK Is Nothing Then Return Nothing
            ' Entries are filtered under the field name "ExamBoard".
            Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
        End Get
    End Property
    ''' <summary>
    ''' Same split as ExamBoardLK: the collection's grade list when there is a parent, the local
    ''' field otherwise.
    ''' </summary>
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.ExamBoardGradeLK
            Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            If MyBase.ChangePropertyValue(m_ExamBoardGradeLK, value, "") Then
                RaisePropertyChanged("ExamBoardGrade")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableExamBoardGradeLK() As List(Of LKExamBoardGradeViewModel)
        Get
            ' Same precedence as AvailableExamBoardLK. Both grade keys read this one result, so a
            ' filter applied under "ExamBoardGrade" also limits which grades can be picked as the
            ' current estimate.
            Dim VMList As IEnumerable(Of LKExamBoardGradeViewModel) = GetAvailableLK(Of LKExamBoardGradeViewModel)()
            If VMList IsNot Nothing Then Return VMList.ToList
            If ExamBoardGradeLK Is Nothing Then Return Nothing
            Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", ExamBoardGradeLK)
        End Get
    End Property
    ''' <summary>
    ''' The setter raises Genre, so the Genre binding is read again against the new list, like the
    ''' other LK setters do for their keys.
    ''' </summary>
    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.GenreLK
            Return m_GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            If MyBase.ChangePropertyValue(m_GenreLK, value, "") Then
                RaisePropertyChanged("Genre")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same precedence as the other Available lists: GetAvailableLK first, then GenreLK filtered
    ''' under "Genre", or Nothing when no list is present.
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
        Get
            Dim VMList As IEnumerable(Of LKGenreViewModel) = GetAvailableLK(Of LKGenreViewModel)()
            If VMList IsNot Nothing Then Return VMList.ToList
            If GenreLK Is Nothing Then Return Nothing
            Return FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
        End Get
    End Property
    ''' <summary>
    ''' Shared list from the collection, or the local field for a standalone item.
    ''' </summary>
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.LearningDurationLK
            Return m_LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            If MyBase.ChangePropertyValue(m_LearningDurationLK, value, "") Then
                RaisePropertyChanged("LearningDuration")
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetAvailableLK first, then LearningDurationLK filtered under "LearningDuration".
    ''' </summary>
    Public ReadOnly Property AvailableLearningDurationLK() As List(Of LKLearningDurationViewModel)
        Get
            Dim VMList As IEnumerable(Of LKLearningDurationViewModel) = GetAvailableLK(Of LKLearningDurationViewModel)()
            If VMList IsNot Nothing Then Return VMList.ToList
            If LearningDurationLK Is Nothing Then Return Nothing
            Return FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
        End Get
    End Property
    ''' <summary>
    ''' Shared list from the collection, or the local field for a standalone item; the setter raises
    ''' Subject on a change.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If ParentCollection IsNot Nothing Then Return ParentCollection.SubjectLK
            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If MyBase.ChangePropertyValue(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If
        End Set
    End Property
    ''' <summary>
    ''' GetAvailableLK first, then SubjectLK filtered under "Subject", or Nothing when neither gives
    ''' a list.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
        Get
            Dim VMList As IEnumerable(Of LKSubjectViewModel) = GetAvailableLK(Of LKSubjectViewModel)()
            If VMList IsNot Nothing Then Return VMList.ToList
            If SubjectLK Is Nothing Then Return Nothing
            Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
        End Get
    End Property
#End Region

#Region " Members from AuditionItem Parent Table "

    ''' <summary>
    ''' Read-only text from the selected audition item lookup. The MaxLength of 50 in the attribute
    ''' describes the column, since there is no setter here to enforce it.
    ''' </summary>
    <VSEditor("tblAuditionItem", "AuditionItemDsc", MaxLength:=50)>
    Public ReadOnly Property AuditionItem_AuditionItemDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AuditionItemDsc Value)"
            ' With no lookup selected the text is Nothing. The View-mode test below treats Nothing
            ' the same as "", so the field hides.
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.AuditionItemDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_AuditionItemDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The language key is the bare column name. This label therefore shares its
            ' translation with any other field that uses "AuditionItemDsc".
            If Not UserGetLabelDsc("AuditionItem_AuditionItemDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AuditionItemDsc", "Audition Item")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the description is blank or no audition item lookup is selected.
    ''' </summary>
    Public ReadOnly Property AuditionItem_AuditionItemDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_AuditionItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If AuditionItem_AuditionItemDsc = "" Then Return False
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
    ''' Key of the audition that the selected audition item belongs to, read straight from the
    ''' lookup entry; it cannot be set from here.
    ''' </summary>
    <VSEditor("tblAuditionItem", "Audition")>
    Public ReadOnly Property AuditionItem_Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid.Empty when no audition item lookup is attached.
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.Audition
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Audition_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_Audition", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Shown in every mode unless user code hides it, whatever the key holds.
    ''' </summary>
    Public ReadOnly Property AuditionItem_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Display position of the selected audition item, taken from its lookup entry.
    ''' </summary>
    <VSEditor("tblAuditionItem", "Position")>
    Public ReadOnly Property AuditionItem_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' 0 when no audition item lookup is attached, which hides the field in View mode.
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.Position
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Position_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_Position", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: position 3 shows in View mode, while position 0, or no
                            ' selected lookup, hides it.
                            If AuditionItem_Position = 0 Then Return False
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
    ''' Instructions text of the selected audition item. It is returned as the lookup holds it, and
    ''' nothing trims or shortens it here.
    ''' </summary>
    <VSEditor("tblAuditionItem", "AuditionItemInstructions", MaxLength:=512)>
    Public ReadOnly Property AuditionItem_AuditionItemInstructions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AuditionItemInstructions Value)"
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.AuditionItemInstructions
        End Get
    End Property
    Public ReadOnly Property AuditionItem_AuditionItemInstructions_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_AuditionItemInstructions", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AuditionItemInstructions", "Audition Item Instructions")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_AuditionItemInstructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_AuditionItemInstructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Blank or missing instructions hide the field in View mode.
                            If AuditionItem_AuditionItemInstructions = "" Then Return False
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
    ''' Flag of the selected audition item; it is read-only here.
    ''' </summary>
    <VSEditor("tblAuditionItem", "Mandatory")>
    Public ReadOnly Property AuditionItem_Mandatory As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' For a Boolean, Nothing converts to False. With no audition item lookup, every
            ' Mandatory and Request flag reads False.
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.Mandatory
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Mandatory_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_Mandatory", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Boolean flags from the audition item are not hidden in View mode when False; only user code
    ''' can hide them.
    ''' </summary>
    Public ReadOnly Property AuditionItem_Mandatory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. It reads False both in design mode and when no
    ''' audition item lookup is selected.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestGenre")>
    Public ReadOnly Property AuditionItem_RequestGenre As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestGenre
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestGenre_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestGenre", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestGenre", "Request Genre")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestGenre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestGenre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. Nothing in this class ties it to the Subject
    ''' key or to Subject_IsChecked.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestSubject")>
    Public ReadOnly Property AuditionItem_RequestSubject As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestSubject
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestSubject_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestSubject", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestSubject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. It is read independently of the
    ''' LearningDuration key and its checkbox.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestSubjectLearningDuration")>
    Public ReadOnly Property AuditionItem_RequestSubjectLearningDuration As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestSubjectLearningDuration
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestSubjectLearningDuration_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestSubjectLearningDuration", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestSubjectLearningDuration", "Request Subject Learning Duration")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestSubjectLearningDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestSubjectLearningDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item, and False when none is selected.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestExam")>
    Public ReadOnly Property AuditionItem_RequestExam As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestExam
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestExam_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestExam", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestExam", "Request Exam")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestExam_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestExam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. CurrentlyLearningAt is stored whatever this
    ''' flag says, since no setter here reads it.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestLearningAt")>
    Public ReadOnly Property AuditionItem_RequestLearningAt As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestLearningAt
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestLearningAt_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestLearningAt", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestLearningAt", "Request Learning At")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestLearningAt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestLearningAt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. No check in this class requires
    ''' CurrentlyLearningAt to be filled when it is True.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestLearningAtMandatory")>
    Public ReadOnly Property AuditionItem_RequestLearningAtMandatory As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestLearningAtMandatory
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestLearningAtMandatory_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestLearningAtMandatory", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestLearningAtMandatory", "Request Learning At Mandatory")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestLearningAtMandatory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestLearningAtMandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. No setter here reads it.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestTeacherName")>
    Public ReadOnly Property AuditionItem_RequestTeacherName As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestTeacherName
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestTeacherName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestTeacherName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestTeacherName", "Request Teacher Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestTeacherName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item. No check in this class requires
    ''' CurrentTeacherName to be filled when it is True.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestTeacherNameMandatory")>
    Public ReadOnly Property AuditionItem_RequestTeacherNameMandatory As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestTeacherNameMandatory
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestTeacherNameMandatory_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestTeacherNameMandatory", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestTeacherNameMandatory", "Request Teacher Name Mandatory")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestTeacherNameMandatory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestTeacherNameMandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag copied from the selected audition item, and False when none is selected or in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestTimeSlot")>
    Public ReadOnly Property AuditionItem_RequestTimeSlot As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If AuditionItem_AuditionItemLK Is Nothing Then Return Nothing
            Return AuditionItem_AuditionItemLK.RequestTimeSlot
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestTimeSlot_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AuditionItem_RequestTimeSlot", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_RequestTimeSlot_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionItem_RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Every Archive label uses the same language key, "Archive"; only the user label key
            ' tells them apart.
            If Not UserGetLabelDsc("AuditionItem_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Archive_Visible() As Boolean
        Get
            ' Always visible unless user code says Hide.
            Select Case UserCodeCheckVisibility("AuditionItem_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Name of the exam board chosen through ExamBoard, read from its selected lookup entry.
    ''' </summary>
    <VSEditor("tblExamBoard", "ExamBoardName", MaxLength:=50)>
    Public ReadOnly Property ExamBoard_ExamBoardName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardName Value)"
            ' Nothing until a board lookup is selected, which in View mode hides the name.
            If ExamBoard_ExamBoardLK Is Nothing Then Return Nothing
            Return ExamBoard_ExamBoardLK.ExamBoardName
        End Get
    End Property
    Public ReadOnly Property ExamBoard_ExamBoardName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoard_ExamBoardName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardName", "Exam Board Name")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoard_ExamBoardName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard_ExamBoardName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamBoard_ExamBoardName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The user label key "ExamBoard_Archive" is the only thing that tells this label apart
            ' from the other Archive labels.
            If Not UserGetLabelDsc("ExamBoard_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoard_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute's table argument is empty, unlike every other VSEditor attribute in this
    ''' class, which all name a table.
    ''' </summary>
    <VSEditor("", "GradeCnt")>
    Public ReadOnly Property ExamBoard_GradeCnt As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ExamBoard_ExamBoardLK Is Nothing Then Return Nothing
            ' The value passes straight through as Integer?. A missing count therefore stays
            ' Nothing instead of turning into 0, which the View-mode test below relies on.
            Return ExamBoard_ExamBoardLK.GradeCnt
        End Get
    End Property
    Public ReadOnly Property ExamBoard_GradeCnt_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoard_GradeCnt", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("GradeCnt", "Grade Cnt")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoard_GradeCnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoard_GradeCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' ExamBoard_GradeCnt is an Integer?. When it is Nothing, "= 0" yields
                            ' Nothing, and If treats that as False. So in View mode a missing
                            ' count keeps the field visible, while a count of 0 hides it.
                            If ExamBoard_GradeCnt = 0 Then Return False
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
    ''' Description of the grade chosen through ExamBoardGrade, read from that key's own lookup
    ''' entry.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardGradeDsc Value)"
            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing
            Return ExamBoardGrade_ExamBoardGradeLK.ExamBoardGradeDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Both grade description labels fall back to the same "ExamBoardGradeDsc" translation;
            ' their user label keys differ.
            If Not UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If ExamBoardGrade_ExamBoardGradeDsc = "" Then Return False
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
    ''' Board that the selected grade belongs to, taken from the grade lookup. It is not compared
    ''' with ExamBoard here, so the two keys can name different boards.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGrade_ExamBoard As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A plain Guid, so Nothing gives Guid.Empty when no grade lookup is selected.
            If ExamBoardGrade_ExamBoardGradeLK Is Nothing Then Return Nothing
            Return ExamBoardGrade_ExamBoardGradeLK.ExamBoard
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGrade_ExamBoard", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGrade_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGrade_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the description from the estimate's own lookup entry, so it can differ from
    ''' ExamBoardGrade_ExamBoardGradeDsc when the two grades differ.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamBoardGradeDsc Value)"
            If ExamBoardGradeCurrentEstimate_ExamBoardGradeLK Is Nothing Then Return Nothing
            Return ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ExamBoardGradeDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode when the estimate has no description or no
                            ' selected lookup.
                            If ExamBoardGradeCurrentEstimate_ExamBoardGradeDsc = "" Then Return False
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
    ''' Board of the estimated grade, from the estimate's lookup entry. It is independent of both
    ''' ExamBoard and ExamBoardGrade_ExamBoard.
    ''' </summary>
    <VSEditor("tblExamBoardGrade", "ExamBoard")>
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ExamBoardGradeCurrentEstimate_ExamBoardGradeLK Is Nothing Then Return Nothing
            Return ExamBoardGradeCurrentEstimate_ExamBoardGradeLK.ExamBoard
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate_ExamBoard", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_ExamBoard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ExamBoardGradeCurrentEstimate_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamBoardGradeCurrentEstimate_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGradeCurrentEstimate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the chosen genre. MaxLength 30 in the attribute comes from the genre table
    ''' column.
    ''' </summary>
    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)>
    Public ReadOnly Property Genre_GenreDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(GenreDsc Value)"
            ' Nothing when no genre lookup is selected, which hides the field in View mode.
            If Genre_GenreLK Is Nothing Then Return Nothing
            Return Genre_GenreLK.GenreDsc
        End Get
    End Property
    Public ReadOnly Property Genre_GenreDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Genre_GenreDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("GenreDsc", "Genre")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Genre_GenreDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Genre_GenreDsc = "" Then Return False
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
    ''' Display position of the chosen genre, from its lookup entry.
    ''' </summary>
    <VSEditor("tblGenre", "Position")>
    Public ReadOnly Property Genre_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Genre_GenreLK Is Nothing Then Return Nothing
            Return Genre_GenreLK.Position
        End Get
    End Property
    Public ReadOnly Property Genre_Position_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Genre_Position", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Genre_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: genre position 2 shows in View mode, while 0 or no selected
                            ' genre hides it.
                            If Genre_Position = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Genre_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Genre_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Genre_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the chosen learning duration, read from its lookup entry.
    ''' </summary>
    <VSEditor("tblLearningDuration", "LearningDurationDsc", MaxLength:=30)>
    Public ReadOnly Property LearningDuration_LearningDurationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LearningDurationDsc Value)"
            If LearningDuration_LearningDurationLK Is Nothing Then Return Nothing
            Return LearningDuration_LearningDurationLK.LearningDurationDsc
        End Get
    End Property
    Public ReadOnly Property LearningDuration_LearningDurationDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LearningDuration_LearningDurationDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("LearningDurationDsc", "Learning Duration")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LearningDuration_LearningDurationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration_LearningDurationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If LearningDuration_LearningDurationDsc = "" Then Return False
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
    ''' Display position of the chosen learning duration. It reads 0 when no lookup is selected.
    ''' </summary>
    <VSEditor("tblLearningDuration", "Position")>
    Public ReadOnly Property LearningDuration_Position As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LearningDuration_LearningDurationLK Is Nothing Then Return Nothing
            Return LearningDuration_LearningDurationLK.Position
        End Get
    End Property
    Public ReadOnly Property LearningDuration_Position_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LearningDuration_Position", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Position", "Position")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LearningDuration_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: position 0, or no selected learning duration, hides the
                            ' field in View mode; position 1 shows it.
                            If LearningDuration_Position = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LearningDuration_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LearningDuration_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LearningDuration_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LearningDuration_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the chosen subject, read from its selected lookup entry.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubjectDsc Value)"
            If Subject_SubjectLK Is Nothing Then Return Nothing
            Return Subject_SubjectLK.SubjectDsc
        End Get
    End Property
    Public ReadOnly Property Subject_SubjectDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Subject_SubjectDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Subject_SubjectDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Subject_SubjectDsc = "" Then Return False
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
    ''' Nullable group key of the chosen subject. It is Nothing both when no subject lookup is
    ''' selected and when the subject itself has no group.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Return Nothing in a Guid? property gives an empty nullable, not a zero Guid, so
            ' HasValue in the View-mode test is False.
            If Subject_SubjectLK Is Nothing Then Return Nothing
            Return Subject_SubjectLK.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property Subject_ResourceGroup_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Subject_ResourceGroup", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Subject_ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Tested with HasValue because ResourceGroup is a Guid?.
                            If Not Subject_ResourceGroup.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Subject_Archive_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Subject_Archive", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Subject_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode() ' as long as Modify or New
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' When the model is already present, this returns an empty reply without calling the server.
    ''' Otherwise it loads by AuditionApplicantItem.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Make sure the item model is present
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
        ' Calls the overload that reloads by the current AuditionApplicantItem key with the
        ' default mask of 0, so IncludeDependantsMask is reset to 0 on this path.
        Return Await GetItemAsync() ' load the actual item
    End Function

#End Region

#Region " Load Item "

    ''' <summary>
    ''' Reloads using the current key. With no ItemModel the key comes from the lookup row, and it
    ''' is Guid.Empty if neither exists.
    ''' </summary>
    Public Overloads Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Load one specific item
        Return Await GetItemAsync(Me.AuditionApplicantItem, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: store the mask, ask UpdateRequiredAsync, load lookups for a
    ''' standalone item, call BeforeGetItem, fetch the model, and on success install it, load linked
    ''' tables, run AfterGetItemAsync and clear Modified.
    ''' </summary>
    Public Overloads Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the early return, so the mask is kept even when no load takes place.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, the current model is kept and an empty reply is returned
        ' without a server call.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()

        ' Only a standalone item loads its own lookups. Inside a collection the lookup getters
        ' read the lists held by ParentCollection, so lists loaded here would not be read.
        If Me.ParentCollection Is Nothing Then Me.LookupsLoaded = Await LoadLookupsAsync() ' Need to reload?


        ' Runs before the server call on every path that gets this far, including fetches that
        ' later fail or return no model.
        BeforeGetItem()

        ' Get the Item
        Dim ItemReply As ServerModelReplyContext(Of AuditionApplicantItemModel) = Await (New AuditionApplicantItemProxy(Me.UseMaster, False)).GetAuditionApplicantItemModelAsync(ID)
        ' Only a successful call changes anything. A failed reply is passed back unchanged, and
        ' ItemModel is left as it was.
        Select Case ItemReply.Success
            Case True
                Select Case ItemReply.Model Is Nothing
                    Case True
                        ' A successful call that returns no model is turned into a failure naming
                        ' the ID. The current ItemModel is kept.
                        ItemReply.ResultInformation = ""
                        ItemReply.Success = False
                        ' Example: for an ID that the server does not find, the caller gets
                        ' Success False and the message "AuditionApplicantItem with ID ... not
                        ' found", with the ID filled in.
                        ItemReply.ErrorContext = New ErrorContext(String.Format("AuditionApplicantItem with ID {0} not found", ID), "", "")
                        ' Returns before LoadLinkedTablesAsync and AfterGetItemAsync, so neither
                        ' runs for a missing item, and Modified keeps the value it had.
                        Return ItemReply.ToServerReplyContext
                    Case Else
                        ' This assigns ItemModelBase directly. None of the property setters run,
                        ' so the load itself marks nothing as modified.
                        Me.ItemModel = ItemReply.Model
                End Select
                ' Load lookup Tables and extras
                Dim LinkedTablesReply As ServerReplyContext = Await LoadLinkedTablesAsync()
                ' Finish up
                Dim AfterItemReply As ServerReplyContext = Await AfterGetItemAsync()
                ' Cleared after AfterGetItemAsync, so any values set there do not leave the
                ' freshly loaded item flagged as changed.
                Modified = False
        End Select
        ' The caller receives the item fetch's own reply, converted to the plain reply type,
        ' whether the fetch succeeded or failed.
        Return ItemReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Completes at once with an empty reply.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Load extras for the users own tables
        Return Await Task.FromResult(New ServerReplyContext()) ' dummy return for the function to work

    End Function
    ''' <summary>
    ''' Completes at once with an empty reply. GetItemAsync awaits it after the model is assigned
    ''' and before AfterGetItemAsync.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Load extras for the users own tables
        Return Await Task.FromResult(New ServerReplyContext()) ' dummy return for the function to work

    End Function

#End Region

#Region " Save to Server "

    ''' <summary>
    ''' The update goes through the before-update hook, the proxy's update call and the after-update
    ''' hook, in that order.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' A failing before-update hook stops the save before any server call, and its reply is
        ' what the caller receives.
        Dim SaveReply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        ' Each step runs only when the one before it succeeded, and the first failing reply is the
        ' one returned.
        If SaveReply.Success Then
            ' UseMaster is passed through as it is for the other proxies built with it in this
            ' class, so the save and the offline update below use the same setting.
            Dim Proxy As New AuditionApplicantItemProxy(Me.UseMaster, False)
            ' The CType re-casts ItemModel to the type it already has.
            SaveReply = Await Proxy.UpdateAuditionApplicantItemModelAsync(CType(Me.ItemModel, AuditionApplicantItemModel))
            If SaveReply.Success Then
                SaveReply = Await AfterUpdateUserCodeAsync()
                If SaveReply.Success Then
                    ' Modified is cleared, and the offline copy updated, only after the server
                    ' update and AfterUpdateUserCodeAsync have both succeeded.
                    Me.Modified = False
                    ' The proxy that saved the item, with the same UseMaster setting, is reused
                    ' for the offline copy.
                    Await UpdateLKDataAsync(Proxy)
                End If
            End If
        End If
        ' The reply returned is the last one produced: the first failure, or the after-update
        ' hook's reply when every step succeeded.
        Return SaveReply

    End Function

    ''' <summary>
    ''' Keeps the offline copy in step with the item just saved, and needs ItemModel to be set. An
    ''' added or modified item is written whole and a deleted item is removed by ID. An unchanged
    ''' item leaves the offline copy as it is.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal AuditionApplicantItemProxy As AuditionApplicantItemProxy) As Task
        If Me.ItemModel.WasAddedOrModified() Then
            ' A new model is built from the twelve fields through this view model's properties. A
            ' field added to AuditionApplicantItemModel must also be added here, or the offline
            ' copy will not carry it.
            Await AuditionApplicantItemProxy.UpdateAuditionApplicantItemToSyncAsync(True,
                                                     New AuditionApplicantItemModel With {.AuditionApplicantItem = Me.AuditionApplicantItem, .AuditionApplicant = Me.AuditionApplicant, .AuditionItem = Me.AuditionItem, .Genre = Me.Genre, .Subject = Me.Subject, .ExamBoard = Me.ExamBoard, .ExamBoardGrade = Me.ExamBoardGrade, .ExamBoardGradeCurrentEstimate = Me.ExamBoardGradeCurrentEstimate, .ExamYear = Me.ExamYear, .LearningDuration = Me.LearningDuration, .CurrentlyLearningAt = Me.CurrentlyLearningAt, .CurrentTeacherName = Me.CurrentTeacherName})
        ElseIf Me.ItemModel.WasDeleted() Then
            ' Only the ID is needed to remove the entry from the offline copy.
            Await AuditionApplicantItemProxy.DeleteAuditionApplicantItemToSyncAsync(True, Me.AuditionApplicantItem)
        End If

    End Function

#End Region

#Region " Load Lookups "
    ''' <summary>
    ''' Fetches the five lookup tables in turn: exam boards, grades, genres, learning durations and
    ''' subjects. Each goes through its own proxy, is wrapped into lookup view models and is stored
    ''' in its *LK property, with the Available and display names raised.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Dim NeedToLoadLookups As Boolean = False
        If Not Me.LookupsLoaded Then
            NeedToLoadLookups = True
            ' The flag is set before any server call. A second call made while a load is still
            ' under way, or after a failed load, does not fetch the lists again.
            Me.LookupsLoaded = True
        End If

        If NeedToLoadLookups Then

            ' Load additional lookup tables to service any code that may need them in this ViewModel

            Dim ReplyExamBoard As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await (New ExamBoardProxy(Me.UseMaster, False)).ExamBoardLookupAsync("").ConfigureAwait(False)
            ' On success each returned model is wrapped in its own lookup view model, keeping the
            ' server's order.
            Select Case ReplyExamBoard.Success
                Case True
                    ' The list is filled completely before it is assigned to ExamBoardLK, so the
                    ' setter sees one finished list.
                    Dim CLinkTableExamBoard As New List(Of LKExamBoardViewModel)
                    For Each V As LKExamBoardModel In ReplyExamBoard.ModelList
                        CLinkTableExamBoard.Add(New LKExamBoardViewModel With {.LKExamBoardModel = V})
                    Next V
                    ExamBoardLK = CLinkTableExamBoard
                Case Else
                    ' A failed lookup leaves an empty list rather than Nothing. Available*LK then
                    ' reports a count of 0, and the _IsChecked setters show their "none found"
                    ' message.
                    ExamBoardLK = New List(Of LKExamBoardViewModel)
            End Select
            ' Raised after the list is stored, so a bound selector rebuilds its entries from
            ' AvailableExamBoardLK.
            RaisePropertyChanged("AvailableExamBoardLK")
            RaisePropertyChanged("ExamBoard_DisplayName")

            ' Same fetch, wrap and assign pattern as the exam boards. A failure again leaves an
            ' empty list, which the grade and estimate checkboxes both report as "none found".
            Dim ReplyExamBoardGrade As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await (New ExamBoardGradeProxy(Me.UseMaster, False)).ExamBoardGradeLookupAsync("").ConfigureAwait(False)
            Select Case ReplyExamBoardGrade.Success
                Case True
                    Dim CLinkTableExamBoardGrade As New List(Of LKExamBoardGradeViewModel)
                    For Each V As LKExamBoardGradeModel In ReplyExamBoardGrade.ModelList
                        CLinkTableExamBoardGrade.Add(New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = V})
                    Next V
                    ExamBoardGradeLK = CLinkTableExamBoardGrade
                Case Else
                    ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
            End Select
            RaisePropertyChanged("AvailableExamBoardGradeLK")
            RaisePropertyChanged("ExamBoardGrade_DisplayName")
            ' One grade list serves both ExamBoardGrade and ExamBoardGradeCurrentEstimate, so both
            ' display names are notified.
            RaisePropertyChanged("ExamBoardGradeCurrentEstimate_DisplayName")

            ' Genres follow the same pattern; a failed fetch leaves GenreLK as an empty list.
            Dim ReplyGenre As ServerLKModelListReplyContext(Of LKGenreModel) = Await (New GenreProxy(Me.UseMaster, False)).GenreLookupAsync("").ConfigureAwait(False)
            Select Case ReplyGenre.Success
                Case True
                    Dim CLinkTableGenre As New List(Of LKGenreViewModel)
                    For Each V As LKGenreModel In ReplyGenre.ModelList
                        CLinkTableGenre.Add(New LKGenreViewModel With {.LKGenreModel = V})
                    Next V
                    GenreLK = CLinkTableGenre
                Case Else
                    GenreLK = New List(Of LKGenreViewModel)
            End Select
            RaisePropertyChanged("AvailableGenreLK")
            RaisePropertyChanged("Genre_DisplayName")

            ' Learning durations follow the same pattern; a failed fetch leaves an empty list.
            Dim ReplyLearningDuration As ServerLKModelListReplyContext(Of LKLearningDurationModel) = Await (New LearningDurationProxy(Me.UseMaster, False)).LearningDurationLookupAsync("").ConfigureAwait(False)
            Select Case ReplyLearningDuration.Success
                Case True
                    Dim CLinkTableLearningDuration As New List(Of LKLearningDurationViewModel)
                    For Each V As LKLearningDurationModel In ReplyLearningDuration.ModelList
                        CLinkTableLearningDuration.Add(New LKLearningDurationViewModel With {.LKLearningDurationModel = V})
                    Next V
                    LearningDurationLK = CLinkTableLearningDuration
                Case Else
                    LearningDurationLK = New List(Of LKLearningDurationViewModel)
            End Select
            RaisePropertyChanged("AvailableLearningDurationLK")
            RaisePropertyChanged("LearningDuration_DisplayName")

            ' Subjects are fetched last with the same pattern; a failed fetch leaves SubjectLK as
            ' an empty list.
            Dim ReplySubject As ServerLKModelListReplyContext(Of LKSubjectModel) = Await (New SubjectProxy(Me.UseMaster, False)).SubjectLookupAsync("").ConfigureAwait(False)
            Select Case ReplySubject.Success
                Case True
                    Dim CLinkTableSubject As New List(Of LKSubjectViewModel)
                    For Each V As LKSubjectModel In ReplySubject.ModelList
                        CLinkTableSubject.Add(New LKSubjectViewModel With {.LKSubjectModel = V})
                    Next V
                    SubjectLK = CLinkTableSubject
                Case Else
                    SubjectLK = New List(Of LKSubjectViewModel)
            End Select
            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")
        End If

        ' Runs on every call, including when the lists were already loaded and nothing was
        ' fetched.
        Await LoadLookupsCompletedAsync()
        ' Always True; a failed lookup shows up only as an empty list.
        Return True
    End Function
#End Region

#Region " Get LookupModels "

#Region " ViewModels "
    ''' <summary>
    ''' Fetches the audition item lookup for the current AuditionItem key through a
    ''' default-constructed AuditionItemProxy and awaits it.
    ''' </summary>
    Public Async Function EnsureAuditionItem_AuditionItemLKLoadedAsync() As Task
        Dim Reply As ServerLKModelReplyContext(Of LKAuditionItemModel) = Await (New AuditionItemProxy).AuditionItemLookupItemAsync(Me.AuditionItem)
    End Function
#End Region

#End Region

    ' Manually added field enhancements are found below:-
    ' Exam Board Grade Dsc
    '------------------------------

    Public ReadOnly Property ExamBoardGradeDsc As String
        Get
            ' Retrieve from LookupList
            If Me.ExamBoardGrade.HasValue AndAlso m_ExamBoardGradeDsc Is Nothing Then
                ' The first read returns Nothing and starts the lookup in the background. When it
                ' finishes, the text is cached and PropertyChanged is raised so bindings read the
                ' property again.
                Task.Run(Async Function()
                             Await GetExamBoardGradeDscAsync(Me.ExamBoardGrade.Value, "ExamBoardGradeDsc")
                         End Function)
            End If
            ' Once the text is cached it is kept. Changing ExamBoardGrade does not clear it in
            ' this class.
            Return m_ExamBoardGradeDsc
        End Get
    End Property

    ''' <summary>
    ''' Shared by both grade descriptions. PropertyName selects which cache is written and which
    ''' change is raised.
    ''' </summary>
    Private Async Function GetExamBoardGradeDscAsync(ByVal ExamBoardGrade As Guid, ByVal PropertyName As String) As Task
        ' The proxy is built with its parameterless constructor, unlike the loads above that pass
        ' UseMaster.
        Dim Reply As ServerLKModelReplyContext(Of LKExamBoardGradeModel) = Await (New ExamBoardGradeProxy).ExamBoardGradeLookupItemAsync(ExamBoardGrade)
        Select Case Reply.Success
            Case True
                ' Any name other than "ExamBoardGradeDsc" writes the current-estimate cache.
                If PropertyName = "ExamBoardGradeDsc" Then
                    ' Example: for a grade whose description is "Grade 5", m_ExamBoardGradeDsc
                    ' becomes "Grade 5", and from then on ExamBoardGradeDsc returns it without a
                    ' server call.
                    m_ExamBoardGradeDsc = Reply.Model.ExamBoardGradeDsc
                Else
                    m_ExamBoardGradeCurrentEstimateDsc = Reply.Model.ExamBoardGradeDsc
                End If
                ' Raised with the same name that chose the cache, which is also the public
                ' property's name, so only that property's bindings read again.
                RaisePropertyChanged(PropertyName)
            Case Else
                ' On failure the cache stays Nothing, so the next read of the property starts
                ' another lookup.
                BaseViewModel.DisplayErrorMessage("Get Exam Board Grade", Reply.ErrorContext, True, Nothing)
        End Select
    End Function

    ''' <summary>
    ''' Works like ExamBoardGradeDsc, but with its own cache.
    ''' </summary>
    Public ReadOnly Property ExamBoardGradeCurrentEstimateDsc As String
        Get
            ' Retrieve from LookupList
            If Me.ExamBoardGradeCurrentEstimate.HasValue AndAlso m_ExamBoardGradeCurrentEstimateDsc Is Nothing Then
                ' Only the key, the property name and therefore the cache differ from
                ' ExamBoardGradeDsc.
                Task.Run(Async Function()
                             Await GetExamBoardGradeDscAsync(Me.ExamBoardGradeCurrentEstimate.Value, "ExamBoardGradeCurrentEstimateDsc")
                         End Function)
            End If
            Return m_ExamBoardGradeCurrentEstimateDsc
        End Get
    End Property

    ''' <summary>
    ''' Text of the audition item named by AuditionItem. It is fetched in the background on first
    ''' read and then cached in m_AuditionItemDsc.
    ''' </summary>
    Public ReadOnly Property AuditionItemDsc As String
        Get
            ' Retrieve from LookupList
            If m_AuditionItemDsc Is Nothing Then
                ' There is no HasValue test, because AuditionItem is a plain Guid. Each read made
                ' while the cache is still Nothing starts another lookup.
                Task.Run(Async Function()
                             Await GetAuditionItemAsync()
                         End Function)
            End If
            Return m_AuditionItemDsc
        End Get
    End Property

    Private Async Function GetAuditionItemAsync() As Task
        ' AuditionItem is read when the task runs, not when AuditionItemDsc was read, so a key
        ' changed in between is the one looked up.
        Dim Reply As ServerLKModelReplyContext(Of LKAuditionItemModel) = Await (New AuditionItemProxy).AuditionItemLookupItemAsync(Me.AuditionItem)
        Select Case Reply.Success
            Case True
                ' Cached from here on; later reads return this text without a server call.
                m_AuditionItemDsc = Reply.Model.AuditionItemDsc
                RaisePropertyChanged("AuditionItemDsc")
            Case Else
                ' On failure the cache stays Nothing, so each later read of AuditionItemDsc starts
                ' a new lookup and can show this error again.
                BaseViewModel.DisplayErrorMessage("Get Audition Item", Reply.ErrorContext, True, Nothing)
        End Select
    End Function

End Class
