' Keeps the list of audition applicant view models for a parent record card, fills it from a
' server reply or from a ready list of models, and supplies the lookup lists its items bind to. In
' dependency mode, the default when the parent constructor is used, each lookup and
' available-lookup property except AvailableContactTagLK is fetched by name from a parent view
' model. Otherwise the value comes from local fields filled through the setters, and the Available
' variants drop archived rows. IncrementUpdateStages and IncrementAdditionalUpdateStages report
' pending changes to the parent's UpdateStages counter, the second one reaching the member
' collections and each item's child collection. A change of view mode raises visibility
' notifications, loads transfer targets and turns dragging on only for the two transfer modes.
Option Explicit On
Imports System.ComponentModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports System.Collections.ObjectModel
Imports System.ComponentModel.DataAnnotations
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.CodeDom.Compiler
Imports System.Linq

Partial Public Class AuditionApplicantViewModelCollection
    Inherits PupilActivityViewModelCollection
#Region " Local Variables"
    ''' <summary>
    ''' Backing lists are read by the getters only when IsDependancyViewModel is False. The setters
    ''' write them in either mode, so a list assigned to a dependent collection stays stored but is
    ''' never returned.
    ''' </summary>
    Private m_AuditionLK As List(Of LKAuditionViewModel)
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_GenreLK As List(Of LKGenreViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_LearningDurationLK As List(Of LKLearningDurationViewModel)
    Private m_ContactTagLK As List(Of LKContactTagViewModel)

    ''' <summary>
    ''' Both member collections are checked for Nothing in IncrementAdditionalUpdateStages before
    ''' use. A Nothing value simply skips that collection's stage count.
    ''' </summary>
    Private GroupMemberViewModelCollection As GroupMemberViewModelCollection
    Private StudyMemberViewModelCollection As StudyMemberViewModelCollection

    ''' <summary>
    ''' Backing fields for the LKStudyViewModelCollection and LKGroupViewModelCollection properties.
    ''' They change only through those setters, which raise a notification after ChangePropertyValue
    ''' reports a change.
    ''' </summary>
    Private m_LKStudyViewModelCollection As LKStudyViewModelCollection
    Private m_LKGroupViewModelCollection As LKGroupViewModelCollection
#End Region
#Region " New"
    ''' <summary>
    ''' Leaves every parent reference unset. The design-mode property builds its instance this way,
    ''' which is why ParentViewIsAudition cannot be read on that instance.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub
    ''' <summary>
    ''' When ParentViewModel is omitted, the record card doubles as the parent view model, so
    ''' lookups in dependency mode are asked of the card. IsDependancyViewModel defaults to True, so
    ''' a caller must pass False explicitly to make the local lookup fields take effect.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.New()

        'Set local references
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub
#End Region
#Region " Load"
    ''' <summary>
    ''' On a failed reply the list is neither cleared nor reloaded and no notifications are raised.
    ''' The selection step below still runs, so a list kept from an earlier load is reselected.
    ''' </summary>
    Private Overloads Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of AuditionApplicantModel))

        If ServerReply.Success Then

            'Clear current list
            Me.vmList.Clear()

            'Load list
            For Each ItemModel As AuditionApplicantModel In ServerReply.ModelList
                ' Nothing in this loop calls vmList.Add. The new view model only receives this
                ' collection as its parent, together with True.
                Dim AuditionApplicantViewModel As New AuditionApplicantViewModel(Me, True)
                AuditionApplicantViewModel.ItemModelBase = ItemModel 'ID and Descriptor are set by the model property
            Next

            'Send property change notifications
            RaisePropertyChanged("vmList")
            ' vmFilteredList is announced along with vmList, so bindings on the filtered view are
            ' told to re-read after a reload.
            RaisePropertyChanged("vmFilteredList")

        End If

        'Set selected item
        If Me.vmList.Count > 0 Then SetSelected(-1, True)

    End Sub
    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it, so anything still holding the
    ''' old collection keeps the old items. An empty ItemList leaves an empty list with no
    ''' selection. An ItemList of Nothing makes For Each throw NullReferenceException after vmList
    ''' has already been replaced.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of AuditionApplicantModel))
        Me.vmList = New ObservableCollection(Of IPupilActivityViewModel)
        For Each ItemModel As AuditionApplicantModel In ItemList
            ' Unlike LoadList and Add, this sets ItemModel rather than ItemModelBase, and no ID is
            ' assigned here.
            Dim NewAuditionApplicantViewModel As New AuditionApplicantViewModel(Me, True) With {.ItemModel = ItemModel}
        Next
        ' Selection is set before the notifications here, the reverse of LoadList, so vmList
        ' listeners see the new collection only after the selected item has been chosen.
        If Me.vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    ''' <summary>
    ''' Builds a view model for one model and returns it. The object initializer sets ID from the
    ''' model's AuditionApplicant value before ItemModelBase. A model of Nothing throws
    ''' NullReferenceException while ID is being read.
    ''' </summary>
    Public Function Add(ByVal AuditionApplicantModel As AuditionApplicantModel) As AuditionApplicantViewModel

        Dim AuditionApplicantViewModel As New AuditionApplicantViewModel(Me, True) With {.ID = AuditionApplicantModel.AuditionApplicant, .ItemModelBase = AuditionApplicantModel}

        Return AuditionApplicantViewModel

    End Function
#End Region
#Region "Refresh"
    ''' <summary>
    ''' Searches vmList for the item with the given ID. If several items share the ID, only the
    ''' first is refreshed. If none matches, nothing happens and no error is raised.
    ''' </summary>
    Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim CurrentViewModel = (From ItemToUpdate In Me.vmList Where ItemToUpdate.ID = ID).FirstOrDefault
        If Not CurrentViewModel Is Nothing Then CurrentViewModel.RaisePropertyChanged("")
    End Sub
#End Region
#Region " Sub Properties: Parent Driven"
    ''' <summary>
    ''' Items whose ItemModelBase is Nothing are skipped by the count, so a list made only of such
    ''' items adds no stage.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not (ParentRecordCardViewModel) Is Nothing Then
            ' This adds a single stage to the parent however many items have pending changes.
            ' Three changed items still add exactly one. It does nothing when there is no parent
            ' record card.
            If (From RecordItem In Me.vmList Where RecordItem.ItemModelBase IsNot Nothing AndAlso RecordItem.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region
#Region " List Properties: Parent Driven"
    ''' <summary>
    ''' Each lookup property below follows the same pattern. In dependency mode the getter asks
    ''' ParentViewModel.GetValue for a property of the same name, so the string must match a
    ''' property on the parent. Otherwise it returns the local field, which is Nothing until the
    ''' setter has been called.
    ''' </summary>
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKAuditionViewModel))("AuditionLK")
            Else
                Return Me.m_AuditionLK
            End If
        End Get
        Set(value As List(Of LKAuditionViewModel))
            m_AuditionLK = value
        End Set
    End Property
    ''' <summary>
    ''' In dependency mode the parent's own AvailableAuditionLK is returned and no filtering is done
    ''' here. For example, an archived row in the parent's result is passed through unchanged.
    ''' </summary>
    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKAuditionViewModel))("AvailableAuditionLK")
            Else
                ' An entry stays in the list unless it is archived (the lookup rows carry no
                ' other availability flag). AuditionLK must be set first: calling
                ' Where on Nothing throws ArgumentNullException. ToList builds a new list on
                ' every read, so changes to the result do not reach AuditionLK.
                Return Me.AuditionLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("DiscountCodeLK")
            Else
                Return Me.m_DiscountCodeLK
            End If
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            m_DiscountCodeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Same shape as AvailableAuditionLK. In local mode DiscountCodeLK must already be set, and a
    ''' fresh filtered list is built on each read.
    ''' </summary>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKDiscountCodeViewModel))("AvailableDiscountCodeLK")
            Else
                Return Me.DiscountCodeLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return Me.m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property
    ''' <summary>
    ''' Local mode needs BursaryLK to be set first. A list of three entries with one archived yields
    ''' two entries.
    ''' </summary>
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                Return Me.BursaryLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return Me.m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Local mode filters VATCodeLK by Archive into a new list on each read, and throws if
    ''' VATCodeLK is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return Me.VATCodeLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK")
            Else
                Return Me.m_InterestSourceLK
            End If
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            m_InterestSourceLK = value
        End Set
    End Property
    ''' <summary>
    ''' In dependency mode this reads the parent's AvailableInterestSourceLK. Otherwise archived
    ''' rows are removed from the local InterestSourceLK.
    ''' </summary>
    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")
            Else
                Return Me.InterestSourceLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            Else
                Return Me.m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property
    ''' <summary>
    ''' Local mode filters TortenixFormLK, and this throws when that list has not been set.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Else
                Return Me.TortenixFormLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK")
            Else
                Return Me.m_LeaveReasonLK
            End If
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            m_LeaveReasonLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("AvailableLeaveReasonLK")
            Else
                ' Only archived leave reasons are left out.
                Return Me.LeaveReasonLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
            Else
                Return Me.m_GenreLK
            End If
        End Get
        Set(value As List(Of LKGenreViewModel))
            m_GenreLK = value
        End Set
    End Property
    ''' <summary>
    ''' Archived genres are dropped in local mode. Dependency mode defers entirely to the parent's
    ''' filtered list.
    ''' </summary>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
            Else
                Return Me.GenreLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return Me.m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property
    ''' <summary>
    ''' Same filter as the other Available lists. In local mode SubjectLK must be set before this is
    ''' read.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                Return Me.SubjectLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
            Else
                Return Me.m_ExamBoardLK
            End If
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            m_ExamBoardLK = value
        End Set
    End Property
    ''' <summary>
    ''' Local mode builds a new non-archived list from ExamBoardLK on every read.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
            Else
                Return Me.ExamBoardLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
            Else
                Return Me.m_ExamBoardGradeLK
            End If
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property
    ''' <summary>
    ''' Grades are filtered only by their own Archive flag. Nothing here links them to the exam
    ''' boards in AvailableExamBoardLK.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
            Else
                Return Me.ExamBoardGradeLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("LearningDurationLK")
            Else
                Return Me.m_LearningDurationLK
            End If
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            m_LearningDurationLK = value
        End Set
    End Property
    ''' <summary>
    ''' Local mode filters LearningDurationLK, and this throws if that list is Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKLearningDurationViewModel))("AvailableLearningDurationLK")
            Else
                Return Me.LearningDurationLK.Where(Function(Item) Not Item.Archive).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other lookups, dependency mode reads this from ParentRecordCardViewModel rather
    ''' than ParentViewModel. When a separate ParentViewModel was passed to the constructor, contact
    ''' tags still come from the record card.
    ''' </summary>
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))("ContactTagLK")
            Else
                Return Me.m_ContactTagLK
            End If
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property
    ''' <summary>
    ''' The predicate is the constant False, so when ContactTagLK is set the result is always a new
    ''' empty list, and when it is Nothing the result is Nothing. This property does not branch on
    ''' IsDependancyViewModel, although ContactTagLK itself still does.
    ''' </summary>
    Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get
            If Not ContactTagLK Is Nothing Then
                Return ContactTagLK.Where(Function(Item) (False)).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region " Design"
    ''' <summary>
    ''' A new instance is built on every read, with no parents and a single design-mode item added
    ''' straight to vmList.
    ''' </summary>
    Public Shared ReadOnly Property AuditionApplicantViewModelCollection_DesignMode As AuditionApplicantViewModelCollection
        Get
            Dim vm = New AuditionApplicantViewModelCollection
            vm.vmList.Add(AuditionApplicantViewModel.AuditionApplicantViewModel_DesignMode)
            Return vm
        End Get
    End Property
#End Region
#Region " Visible Properties"
    Public ReadOnly Property CurrentAuditionApplicantViewModel As AuditionApplicantViewModel
        Get
            ' Returns whichever item the base collection currently treats as selected.
            Return CurrentListViewModel
        End Get
    End Property
    ''' <summary>
    ''' True only when the view mode is Summary and an item is currently selected. Every other mode,
    ''' or Summary with no selection, gives False.
    ''' </summary>
    Public ReadOnly Property SummaryVisible As Boolean
        Get
            If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then
                If Not CurrentListViewModel Is Nothing Then Return True
                Return False
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property ParentViewIsAudition As Boolean
        Get
            ' This is an exact type match, so a subclass of AuditionViewModel gives False. It
            ' throws NullReferenceException when there is no parent record card, as on the
            ' design-mode instance. V5 holds no audition record card of its own, so the card is
            ' known by its type name.
            Return ParentRecordCardViewModel.GetType.Name = "AuditionViewModel"
        End Get
    End Property
    ''' <summary>
    ''' ChangePropertyValue receives an empty property name, and the named notification is raised
    ''' here only when that call returns True.
    ''' </summary>
    Public Property LKStudyViewModelCollection As LKStudyViewModelCollection
        Get
            Return m_LKStudyViewModelCollection
        End Get
        Set(value As LKStudyViewModelCollection)
            If ChangePropertyValue(Of LKStudyViewModelCollection)(m_LKStudyViewModelCollection, value, "") Then
                RaisePropertyChanged("LKStudyViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same setter pattern as LKStudyViewModelCollection. The named notification is raised only
    ''' when ChangePropertyValue returns True.
    ''' </summary>
    Public Property LKGroupViewModelCollection As LKGroupViewModelCollection
        Get
            Return m_LKGroupViewModelCollection
        End Get
        Set(value As LKGroupViewModelCollection)
            If ChangePropertyValue(Of LKGroupViewModelCollection)(m_LKGroupViewModelCollection, value, "") Then
                RaisePropertyChanged("LKGroupViewModelCollection")
            End If
        End Set
    End Property
#End Region
#Region " Added by Template: Text Properties"
    ''' <summary>
    ''' Each label does a fresh Language lookup on every read, and nothing is cached in this class.
    ''' The key's casing, Label, differs from the property name's _label.
    ''' </summary>
    Public ReadOnly Property LeaveRequest_label As String
        Get
            Return Language.GetLanguageString("LeaveRequest_Label", "Leave Request")
        End Get
    End Property
    Public ReadOnly Property ChangeRequest_label As String
        Get
            Return Language.GetLanguageString("ChangeRequest_Label", "Change Request")
        End Get
    End Property
    Public ReadOnly Property Finished_label As String
        Get
            Return Language.GetLanguageString("Finished_Label", "Finished")
        End Get
    End Property
    Public ReadOnly Property ChargeDetails_Label As String
        Get
            Return Language.GetLanguageString("ChargeDetails_Label", "Charge Details")
        End Get
    End Property
#End Region
#Region "Functions: Update Stages"
    ''' <summary>
    ''' Study members are counted first, then group members, then each item's own child collection.
    ''' Each step is skipped when its collection is Nothing.
    ''' </summary>
    Public Overrides Sub IncrementAdditionalUpdateStages()
        'Group Members

        'Increment additional update stages for all group members
        If Not Me.StudyMemberViewModelCollection Is Nothing Then Me.StudyMemberViewModelCollection.IncrementUpdateStages()
        If Not Me.GroupMemberViewModelCollection Is Nothing Then Me.GroupMemberViewModelCollection.IncrementUpdateStages()
        ' The loop variable is typed AuditionApplicantViewModel, so any vmList entry of another
        ' IPupilActivityViewModel type would throw InvalidCastException here.
        For Each AuditionApplicantViewModel As AuditionApplicantViewModel In Me.vmList
            If Not AuditionApplicantViewModel.AuditionApplicantItemViewModelCollection Is Nothing Then
                AuditionApplicantViewModel.AuditionApplicantItemViewModelCollection.IncrementUpdateStages()
            End If
        Next

    End Sub
#End Region
#Region "Registration Variables: Update Properties"
    ''' <summary>
    ''' StudyTransferVisible and GroupTransferVisible are announced here alongside SummaryVisible,
    ''' so bindings re-read all three whenever the mode changes.
    ''' </summary>
    Public Overrides Sub PupilActivityViewModeChanged()
        RaisePropertyChanged("SummaryVisible")
        RaisePropertyChanged("StudyTransferVisible")
        RaisePropertyChanged("GroupTransferVisible")
        ' Transfer targets are loaded before AllowDrag is switched on, so dragging starts only
        ' once its target list has been requested. Any mode other than the two transfer modes,
        ' Summary included, turns dragging off.
        If PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.TransferToStudy Then
            LoadAvailableTransferStudies()
            AllowDrag = True
        ElseIf PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.TransferToGroup Then
            LoadAvailableTransferGroups()
            AllowDrag = True
        Else
            AllowDrag = False
        End If
    End Sub
#End Region
End Class
