Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.Collections.Generic

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Defaults Settings"

#End Region

#Region "ViewModel Collections"
    Public Property AuditionSubjectViewModelCollection As AuditionSubjectViewModelCollection
    ''' <summary>
    ''' The CurrentAuditionSubjectViewModel property provides access 
    ''' to the ViewModel of the Current AuditionSubject record.
    ''' </summary>
    Public Property CurrentAuditionSubjectViewModel As AuditionSubjectViewModel
        Get
            ' This reads through to the collection, so AuditionSubjectViewModelCollection must
            ' already be assigned by DefineDependantViewModels.
            Return AuditionSubjectViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionSubjectViewModel)
            ' Notification is raised here, under this property's own name, only when
            ' ChangePropertyValue reports a change. Setting the same view model again raises
            ' nothing.
            If ChangePropertyValue(AuditionSubjectViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentAuditionSubjectViewModel))
            End If
        End Set
    End Property
    Public Property AuditionGenreViewModelCollection As AuditionGenreViewModelCollection
    ''' <summary>
    ''' The CurrentAuditionGenreViewModel property provides access 
    ''' to the ViewModel of the Current AuditionGenre record.
    ''' </summary>
    Public Property CurrentAuditionGenreViewModel As AuditionGenreViewModel
        Get
            ' AuditionGenreViewModelCollection must already be assigned by
            ' DefineDependantViewModels before this is read.
            Return AuditionGenreViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionGenreViewModel)
            ' Notification is raised only when ChangePropertyValue reports that the current
            ' genre actually changed.
            If ChangePropertyValue(AuditionGenreViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentAuditionGenreViewModel))
            End If
        End Set
    End Property
    ''' <summary>
    ''' The CurrentAuditionExamBoardViewModel property provides access 
    ''' to the ViewModel of the Current AuditionExamBoard record.
    ''' </summary>
    Public Property CurrentAuditionExamBoardViewModel As AuditionExamBoardViewModel
        Get
            ' The exam board collection is assigned in DefineDependantViewModels and must
            ' exist before this is read.
            Return AuditionExamBoardViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionExamBoardViewModel)
            ' Notification is raised only when ChangePropertyValue reports that the current
            ' exam board actually changed.
            If ChangePropertyValue(AuditionExamBoardViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentAuditionExamBoardViewModel))
            End If
        End Set
    End Property
    Public Property AuditionTimeSlotViewModelCollection As AuditionTimeSlotViewModelCollection
    ''' <summary>
    ''' The CurrentAuditionTimeSlotViewModel property provides access 
    ''' to the ViewModel of the Current AuditionTimeSlot record.
    ''' </summary>
    Public Property CurrentAuditionTimeSlotViewModel As AuditionTimeSlotViewModel
        Get
            ' AuditionTimeSlotViewModelCollection must already be assigned by
            ' DefineDependantViewModels before this is read.
            Return AuditionTimeSlotViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionTimeSlotViewModel)
            ' Notification is raised only when ChangePropertyValue reports that the current
            ' time slot actually changed.
            If ChangePropertyValue(AuditionTimeSlotViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentAuditionTimeSlotViewModel))
            End If
        End Set
    End Property
    Public Property AuditionItemViewModelCollection As AuditionItemViewModelCollection
    ''' <summary>
    ''' The CurrentAuditionItemViewModel property provides access 
    ''' to the ViewModel of the Current AuditionItem record.
    ''' </summary>
    Public Property CurrentAuditionItemViewModel As AuditionItemViewModel
        Get
            ' AuditionItemViewModelCollection must already be assigned by
            ' DefineDependantViewModels before this is read.
            Return AuditionItemViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionItemViewModel)
            ' Notification is raised only when ChangePropertyValue reports that the current
            ' item actually changed.
            If ChangePropertyValue(AuditionItemViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged(NameOf(CurrentAuditionItemViewModel))
            End If
        End Set
    End Property
#End Region

#Region "One-One Extracts Properties"
    ''' <summary>
    ''' For One-One Relations, provides access to the relevent ViewModel
    ''' </summary>
    Public ReadOnly Property LKAuditionViewModel As LKAuditionViewModel
        Get
            Return LKViewModel
        End Get
    End Property


#End Region

#Region "ViewModel Extracts"

    Private Property ParentExtractViewModel As AuditionViewModel

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Main constructor for Runtime usage
    ''' </summary>
    ''' <param name="RootViewModel">The "Root" ViewModel that provides access to everything</param>
    ''' <param name="ParentViewModel">The Parent Collection ViewModel tjhat instantiated this ViewModel</param>
    ''' <param name="ComplexViewModel">Determines if this ViewModel exposes other Collection ViewModels of not</param>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        MyBase.New()
        ' The root, parent and ComplexViewModel flag are set before InitialiseViewModel, so
        ' they are already in place when it runs.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        InitialiseViewModel()
    End Sub

#End Region

#Region "Public Subs"

    ''' <summary>
    ''' This constructor assigns no root, parent or collections. The current-record properties,
    ''' the Add functions and ClearDependencyLists dereference Nothing until
    ''' DefineDependantViewModels has been called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' Each child collection gets this view model as its parent and is created with True as
        ' its complex flag. All five must exist before the current-record properties, the Add
        ' functions or ClearDependencyLists are used.
        AuditionSubjectViewModelCollection = New AuditionSubjectViewModelCollection(RootViewModel, Me, True)
        AuditionGenreViewModelCollection = New AuditionGenreViewModelCollection(RootViewModel, Me, True)
        AuditionExamBoardViewModelCollection = New AuditionExamBoardViewModelCollection(RootViewModel, Me, True)
        AuditionTimeSlotViewModelCollection = New AuditionTimeSlotViewModelCollection(RootViewModel, Me, True)
        AuditionItemViewModelCollection = New AuditionItemViewModelCollection(RootViewModel, Me, True)
    End Sub

    ''' <summary>
    ''' Sets the Parent Extract ViewModel for this Viewmodel
    ''' </summary>
    ''' <param name="ParentExtractViewModel">The Extract ViewModel </param>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' CType throws if the argument is neither Nothing nor an AuditionViewModel. Passing
        ' Nothing clears the stored parent extract.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, AuditionViewModel)
    End Sub

    Protected Overrides Sub ClearDependencyLists()
        ' All five collections are cleared with the same True argument. A collection added to
        ' DefineDependantViewModels also needs clearing here.
        AuditionSubjectViewModelCollection.ClearCollection(True)
        AuditionGenreViewModelCollection.ClearCollection(True)
        AuditionExamBoardViewModelCollection.ClearCollection(True)
        AuditionTimeSlotViewModelCollection.ClearCollection(True)
        AuditionItemViewModelCollection.ClearCollection(True)
    End Sub

    ''' <summary>
    ''' Adds a new AuditionSubjectModel to the underlying ModelList
    ''' </summary>
    ''' <returns>The AuditionSubjectViewModel wrapper</returns>
    Public Function AddAuditionSubject() As AuditionSubjectViewModel
        Dim NewModel As AuditionSubjectModel, NewViewModel As AuditionSubjectViewModel
        ' The model is added to ItemModel first, so the wrapper created next wraps a record
        ' that already belongs to this audition.
        NewModel = ItemModel.AddAuditionSubject()
        NewViewModel = New AuditionSubjectViewModel(AuditionSubjectViewModelCollection, True, NewModel, Nothing, False)
        ' Adding a child row marks the whole audition record as modified.
        Modified = True
        ' The collection is refreshed only after the model is added, so the rebuilt list
        ' includes it. Last is passed as the current-record choice.
        AuditionSubjectViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Adds a new AuditionGenreModel to the underlying ModelList
    ''' </summary>
    ''' <returns>The AuditionGenreViewModel wrapper</returns>
    Public Function AddAuditionGenre() As AuditionGenreViewModel
        Dim NewModel As AuditionGenreModel, NewViewModel As AuditionGenreViewModel
        ' This follows the same order as AddAuditionSubject: add the model, wrap it, mark the
        ' record modified, then refresh with Last.
        NewModel = ItemModel.AddAuditionGenre()
        NewViewModel = New AuditionGenreViewModel(AuditionGenreViewModelCollection, True, NewModel, Nothing, False)
        Modified = True
        AuditionGenreViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Adds a new AuditionExamBoardModel to the underlying ModelList
    ''' </summary>
    ''' <returns>The AuditionExamBoardViewModel wrapper</returns>
    Public Function AddAuditionExamBoard() As AuditionExamBoardViewModel
        Dim NewModel As AuditionExamBoardModel, NewViewModel As AuditionExamBoardViewModel
        ' This follows the same order as AddAuditionSubject: add the model, wrap it, mark the
        ' record modified, then refresh with Last.
        NewModel = ItemModel.AddAuditionExamBoard()
        NewViewModel = New AuditionExamBoardViewModel(AuditionExamBoardViewModelCollection, True, NewModel, Nothing, False)
        Modified = True
        AuditionExamBoardViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Adds a new AuditionTimeSlotModel to the underlying ModelList
    ''' </summary>
    ''' <returns>The AuditionTimeSlotViewModel wrapper</returns>
    Public Function AddAuditionTimeSlot() As AuditionTimeSlotViewModel
        Dim NewModel As AuditionTimeSlotModel, NewViewModel As AuditionTimeSlotViewModel
        ' This follows the same order as AddAuditionSubject: add the model, wrap it, mark the
        ' record modified, then refresh with Last.
        NewModel = ItemModel.AddAuditionTimeSlot()
        NewViewModel = New AuditionTimeSlotViewModel(AuditionTimeSlotViewModelCollection, True, NewModel, Nothing, False)
        Modified = True
        AuditionTimeSlotViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Adds a new AuditionItemModel to the underlying ModelList
    ''' </summary>
    ''' <returns>The AuditionItemViewModel wrapper</returns>
    Public Function AddAuditionItem() As AuditionItemViewModel
        Dim NewModel As AuditionItemModel, NewViewModel As AuditionItemViewModel
        ' This follows the same order as AddAuditionSubject: add the model, wrap it, mark the
        ' record modified, then refresh with Last.
        NewModel = ItemModel.AddAuditionItem()
        NewViewModel = New AuditionItemViewModel(AuditionItemViewModelCollection, True, NewModel, Nothing, False)
        Modified = True
        AuditionItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Set the main ID for the current record
    ''' </summary>
    ''' <param name="ID">The required record ID</param>
    Public Overrides Sub SetRecordID(ID As Guid)
        ' The record ID for an audition is held in the Audition property.
        Audition = ID
    End Sub

#End Region

#Region "Public Properties"

#End Region

#Region "LK Properties"
#Region "AcademicYear"

    ''' <summary>
    ''' The AcademicYearLK property provides access to the available
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' Get list of available AcademicYear LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available AcademicYear LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' When the full lookup list has not been assigned, this returns Nothing rather
            ' than an empty list. Bindings and callers must accept Nothing.
            If AcademicYearLK IsNot Nothing Then
                ' The filter is keyed by the name of the bound property. NameOf keeps that key
                ' in step if the property is renamed.
                Return FilterLookup(Of LKAcademicYearViewModel)(NameOf(AcademicYear), AcademicYearLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "ActivityLevel"

    ''' <summary>
    ''' The ActivityLevelLK property provides access to the available
    ''' </summary>
    Public Property ActivityLevelLK As List(Of LKActivityLevelViewModel)

    ''' <summary>
    ''' Get list of available ActivityLevel LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available ActivityLevel LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableActivityLevelLK As List(Of LKActivityLevelViewModel)
        Get
            If ActivityLevelLK IsNot Nothing Then
                Return FilterLookup(Of LKActivityLevelViewModel)(NameOf(ActivityLevel), ActivityLevelLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "ActivitySection"

    ''' <summary>
    ''' The ActivitySectionLK property provides access to the available
    ''' </summary>
    Public Property ActivitySectionLK As List(Of LKActivitySectionViewModel)

    ''' <summary>
    ''' Get list of available ActivitySection LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available ActivitySection LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableActivitySectionLK As List(Of LKActivitySectionViewModel)
        Get
            If ActivitySectionLK IsNot Nothing Then
                Return FilterLookup(Of LKActivitySectionViewModel)(NameOf(ActivitySection), ActivitySectionLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "ExamBoard"

    ''' <summary>
    ''' The ExamBoardLK property provides access to the available
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)

    ''' <summary>
    ''' Get list of available ExamBoard LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available ExamBoard LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If ExamBoardLK IsNot Nothing Then
                ' The filter key is a string literal, so it must be kept in step with the
                ' property name by hand. Unlike the NameOf keys, renaming the property will
                ' not update it.
                Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "Genre"

    ''' <summary>
    ''' The GenreLK property provides access to the available
    ''' </summary>
    Public Property GenreLK As List(Of LKGenreViewModel)

    ''' <summary>
    ''' Get list of available Genre LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available Genre LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If GenreLK IsNot Nothing Then
                ' The literal key "Genre" must be kept in step with the property name by hand.
                ' NameOf would follow a rename, but this does not.
                Return FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "LedgerCode"

    ''' <summary>
    ''' The LedgerCodeLK property provides access to the available
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    ''' <summary>
    ''' Get list of available LedgerCode LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available LedgerCode LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKLedgerCodeViewModel)(NameOf(LedgerCode), LedgerCodeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "TortenixForm"

    ''' <summary>
    ''' The TortenixFormLK property provides access to the available
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)

    ''' <summary>
    ''' Get list of available TortenixForm LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available TortenixForm LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If TortenixFormLK IsNot Nothing Then
                ' The literal key "TortenixForm" is not checked by the compiler, so a renamed
                ' property leaves it stale.
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "ServiceType"

    ''' <summary>
    ''' The ServiceTypeLK property provides access to the available
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)

    ''' <summary>
    ''' Get list of available ServiceType LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available ServiceType LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)(NameOf(ServiceType), ServiceTypeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "Subject"

    ''' <summary>
    ''' The SubjectLK property provides access to the available
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)

    ''' <summary>
    ''' Get list of available Subject LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available Subject LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If SubjectLK IsNot Nothing Then
                ' The literal key "Subject" must match the property name exactly, because a
                ' rename will not update it.
                Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "VATCode"

    ''' <summary>
    ''' The VATCodeLK property provides access to the available
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)

    ''' <summary>
    ''' Get list of available VATCode LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available VATCode LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If VATCodeLK IsNot Nothing Then
                Return FilterLookup(Of LKVATCodeViewModel)(NameOf(VATCode), VATCodeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "Pupil"

    ''' <summary>
    ''' The PupilLK property provides access to the available
    ''' </summary>
    Public Property PupilLK As List(Of LKPupilViewModel)

    ''' <summary>
    ''' Get list of available Pupil LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available Pupil LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailablePupilLK As List(Of LKPupilViewModel)
        Get
            If PupilLK IsNot Nothing Then
                ' The literal key "Pupil" must match the property name exactly, because a
                ' rename will not update it.
                Return FilterLookup(Of LKPupilViewModel)("Pupil", PupilLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "Debtor"

    ''' <summary>
    ''' The DebtorLK property provides access to the available
    ''' </summary>
    Public Property DebtorLK As List(Of LKDebtorViewModel)

    ''' <summary>
    ''' Get list of available Debtor LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available Debtor LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableDebtorLK As List(Of LKDebtorViewModel)
        Get
            If DebtorLK IsNot Nothing Then
                ' The literal key "Debtor" must match the property name exactly, because a
                ' rename will not update it.
                Return FilterLookup(Of LKDebtorViewModel)("Debtor", DebtorLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "DiscountCode"

    ''' <summary>
    ''' The DiscountCodeLK property provides access to the available
    ''' </summary>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)

    ''' <summary>
    ''' Get list of available DiscountCode LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available DiscountCode LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK IsNot Nothing Then
                ' The literal key "DiscountCode" must match the property name exactly, because
                ' a rename will not update it.
                Return FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", DiscountCodeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "LeaveReason"

    ''' <summary>
    ''' The LeaveReasonLK property provides access to the available
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)

    ''' <summary>
    ''' Get list of available LeaveReason LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available LeaveReason LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK IsNot Nothing Then
                ' The literal key "LeaveReason" must match the property name exactly, because
                ' a rename will not update it.
                Return FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", LeaveReasonLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "LearningDuration"

    ''' <summary>
    ''' The LearningDurationLK property provides access to the available
    ''' </summary>
    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)

    ''' <summary>
    ''' Get list of available LearningDuration LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available LearningDuration LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            If LearningDurationLK IsNot Nothing Then
                ' The literal key "LearningDuration" must match the property name exactly,
                ' because a rename will not update it.
                Return FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "EthnicGroup"

    ''' <summary>
    ''' The EthnicGroupLK property provides access to the available
    ''' </summary>
    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)

    ''' <summary>
    ''' Get list of available EthnicGroup LK based on the Current Record
    ''' </summary>
    ''' <value>The Filtered List of LKs</value>
    ''' <returns>List of available EthnicGroup LK</returns>
    ''' <remarks>Uses the Current Record AuditionViewModel ViewModel to supply
    ''' the result list
    ''' </remarks>
    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If EthnicGroupLK IsNot Nothing Then
                ' The literal key "EthnicGroup" must match the property name exactly, because
                ' a rename will not update it.
                Return FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", EthnicGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#End Region

#Region "Public Properties from LKs"
#Region "FromLK AcademicYear AcademicYear_AcademicYearDsc"

    ''' <summary>
    ''' The attribute ties this property to the AcademicYearDsc column of tblAcademicYear, with
    ''' a 50-character limit.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            ' Design mode returns fixed sample values, so the designer can render the field
            ' without a loaded record.
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                ' The null-conditional yields Nothing when no academic year lookup is resolved
                ' for this record.
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim retValue As String = ""
            ' A user-defined label takes precedence. The language string, with "Academic Year"
            ' as its default text, is used only when UserGetLabelDsc reports none.
            If Not UserGetLabelDsc(NameOf(AcademicYear_AcademicYearDsc), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            ' A user setting of Hide or Show decides outright. Only when nothing is specified
            ' does the view mode decide, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_AcademicYearDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadMode
                            ' In Visual Basic, comparing a String with "" also matches
                            ' Nothing. So in read mode a missing academic year lookup hides
                            ' the description, just as an empty description does.
                            If AcademicYear_AcademicYearDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FromLK AcademicYear AcademicYear_AcademicYearNo"

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim retValue As String = ""
            ' The language string and its default text apply only when no user-defined label
            ' is reported.
            If Not UserGetLabelDsc(NameOf(AcademicYear_AcademicYearNo), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            ' Hide and Show decide outright. When nothing is specified, only read mode tests
            ' the value, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadMode
                            ' Comparing an Integer with Nothing is the same as comparing it
                            ' with 0. So in read mode an academic year number of 0 hides the
                            ' field, and any other number shows it.
                            If AcademicYear_AcademicYearNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FromLK AcademicYear AcademicYear_DefaultFirstSession"

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this returns a fixed sample date given as a string, which
                ' Visual Basic converts to Date.
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim retValue As String = ""
            If Not UserGetFormattedValue(NameOf(AcademicYear_DefaultFirstSession), retValue) Then
                ' A format supplied through UserGetFormattedValue takes precedence over this
                ' one. Otherwise the current UI culture is used, so the month abbreviation
                ' follows the user's language: 1 Jan 2000 gives "01-Jan-00" in English.
                retValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return retValue
        End Get
    End Property
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYear_DefaultFirstSession), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            ' Hide and Show decide outright. When nothing is specified, only read mode tests
            ' the date, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_DefaultFirstSession))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadMode
                            ' DateTime.MinValue counts as an unset session date. Such a date
                            ' is hidden in read mode and shown in every other view mode.
                            If AcademicYear_DefaultFirstSession = DateTime.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FromLK AcademicYear AcademicYear_DefaultSessions"

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' DefaultSessions is a Byte, so its values run from 0 to 255.
                Return AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYear_DefaultSessions), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_DefaultSessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Default Sessions has no emptiness test, unlike the number and date
                    ' fields. When visibility is not specified it shows in every view mode,
                    ' even when the value is 0.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FromLK AcademicYear AcademicYear_OpenSchedule"

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYear_OpenSchedule), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Open Schedule shows in every view mode when visibility is not specified.
                    ' A False value is still shown in read mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FromLK AcademicYear AcademicYear_OpenProgression"

    <VSEditor("tblAcademicYear", "OpenProgression")>
    Public ReadOnly Property AcademicYear_OpenProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYear_OpenProgression), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("OpenProgression", "Open Progression")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenProgression_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenProgression))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Open Progression shows in every view mode when visibility is not
                    ' specified. A False value is still shown in read mode.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "FromLK AcademicYear AcademicYear_OpenOrganisationInvoicing"

    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this returns a fixed sample date, so the formatted value
                ' below has something to show.
                Return "01-Jan-2000"
            Else
                ' The result is Nothing either when the academic year lookup is missing or
                ' when it holds no invoicing date. The formatted value below treats both cases
                ' alike.
                Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            Dim retValue As String = ""
            If Not UserGetFormattedValue(NameOf(AcademicYear_OpenOrganisationInvoicing), retValue) Then
                ' Formatting is skipped when there is no date, so Nothing yields "" rather
                ' than a formatted default. For example, Nothing gives "", and 1 Jan 2000
                ' gives "01-Jan-00" under an English UI culture.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then
                    retValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
                End If
            End If
            Return retValue
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim retValue As String = ""
            If Not UserGetLabelDsc(NameOf(AcademicYear_OpenOrganisationInvoicing), retValue) Then
                retValue = XperiosLanguage _
                .GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return retValue
        End Get
    End Property

#End Region
#End Region

End Class
