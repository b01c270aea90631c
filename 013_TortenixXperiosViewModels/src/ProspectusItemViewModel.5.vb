' Gives a prospectus item view model its constructor, methods that add subject and language child
' rows, shared lookup lists, and read-only fields drawn from the selected activity and activity
' plan rows. The constructor wires the item to its parent collection and builds the subject and
' language child collections before InitialiseViewModel runs. Each XxxLK lookup returns the parent
' collection's list when there is one, and each AvailableXxxLK narrows that list for pickers. The
' Activity_ and ActivityPlan_ members come in triples: a value read from the selected lookup row,
' a label that user code may override, and a visibility flag that user code decides first and
' ViewMode decides otherwise.
Imports System.ComponentModel
Imports System.IO.Compression
Imports System.Net.Sockets
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

    Private SubjectsLoaded As Boolean = False
    Private LanguageLoaded As Boolean = False

    Private DoingTranslation As Boolean = False


    ''' <summary>
    ''' Builds the item around an existing model. With Attach True the item appends itself to
    ''' ParentCollection.VmList, so ParentCollection must resolve to a collection in that case. With
    ''' Attach False the item is built but not listed. ParentViewModel is read through a
    ''' null-conditional, so a Nothing collection leaves it Nothing instead of throwing.
    ''' </summary>
    Public Sub New(ParentCollection As ProspectusItemViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        'NOTE: LKViewModel is used when a model is being adding as an item to the collection and its corresponding
        '       LookupItem is also being added for use in the UI

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach

        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If


        ItemTypeDsc = "ProspectusItems"

        ' Both child collections get RootViewModel and this item as owner. They are created before
        ' InitialiseViewModel, so they already exist when it runs.
        Me.ProspectusItemSubjectViewModelCollection = New Tortenix.Xperios.ViewModels.ProspectusItemSubjectViewModelCollection(Me.RootViewModel, Me, True)
        Me.ProspectusItemLanguageViewModelCollection = New Tortenix.Xperios.ViewModels.ProspectusItemLanguageViewModelCollection(Me.RootViewModel, Me, True)

        ' Runs last, after every field above and both child collections have been set.
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Adds a subject row to this item's model and returns the view model that wraps the new row.
    ''' </summary>
    Public Function AddProspectusItemSubject() As ProspectusItemSubjectViewModel
        Dim newItem As Models.ProspectusItemSubjectModel
        ' ItemModel throws InvalidCastException unless the base model is a ProspectusItemModel.
        ' The model adds the subject row first, and the view model wraps it afterwards.
        newItem = Me.ItemModel.AddProspectusItemSubject
        ' Attach True makes the new view model append itself to the subject collection's VmList
        ' inside its own constructor, so no separate Add call is needed here.
        Dim vm As New ProspectusItemSubjectViewModel(Me.ProspectusItemSubjectViewModelCollection, True, newItem, Nothing, False)
        ' Marks this item as modified because its model has gained a child row.
        Me.Modified = True
        ' Passes Last so the refresh sets the current record at the end of the list, which is
        ' where the constructor just appended the new item.
        Me.ProspectusItemSubjectViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return vm
    End Function


    ''' <summary>
    ''' Uses the same order as AddProspectusItemSubject for language rows. The model creates the row
    ''' first, a view model attached to the language collection wraps it, the item is flagged
    ''' modified, and the list is refreshed on its last record.
    ''' </summary>
    Public Function AddProspectusItemLanguage() As ProspectusItemLanguageViewModel
        Dim newItem As Models.ProspectusItemLanguageModel
        newItem = Me.ItemModel.AddProspectusItemLanguage
        Dim vm As New ProspectusItemLanguageViewModel(Me.ProspectusItemLanguageViewModelCollection, True, newItem, Nothing, False)
        Me.Modified = True
        Me.ProspectusItemLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return vm
    End Function


    ''' <summary>
    ''' Supplies a new, empty lookup view model that holds its own new LKProspectusItemModel.
    ''' Whenever this runs, it replaces any LKViewModel already held, including one passed to the
    ''' constructor.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim LKVM As LKProspectusItemViewModel
        LKVM = New LKProspectusItemViewModel
        LKVM.LKProspectusItemModel = New LKProspectusItemModel

        Me.LKViewModel = LKVM

    End Sub

    ''' <summary>
    ''' While the item belongs to a parent collection, the getter returns the collection's list, so
    ''' every item in that collection shares one lookup. Only an item with no parent collection
    ''' reads its own backing field.
    ''' </summary>
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ActivityLK
            Else
                Return m_ActivityLK
            End If


        End Get
        Set(value As List(Of LKActivityViewModel))
            ' The setter always writes the local field, which the getter ignores while a parent
            ' collection exists. ChangePropertyValue returns True only on an actual change. The
            ' notification raised is named Activity, without the LK suffix.
            If ChangePropertyValue(m_ActivityLK, value, "") Then
                Me.RaisePropertyChanged("Activity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prefers the list from GetAvailableLK. ToList builds a new list, so a caller that changes the
    ''' result leaves that source untouched. Without it, ActivityLK is narrowed by FilterLookup
    ''' under the name Activity. The result is Nothing when neither list exists.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKActivityViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.ActivityLK IsNot Nothing Then
                    Return FilterLookup("Activity", Me.ActivityLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Shares the parent collection's rate list the same way ActivityLK does. A set raises
    ''' ActivityRate when the local field changes.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ActivityRateLK
            Else
                Return m_ActivityRateLK
            End If


        End Get
        Set(value As List(Of LKActivityRateViewModel))
            If ChangePropertyValue(m_ActivityRateLK, value, "") Then
                Me.RaisePropertyChanged("ActivityRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tries GetAvailableLK first, then falls back to FilterLookup on ActivityRateLK under the name
    ''' ActivityRate. It returns Nothing when there is no rate list at all.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKActivityRateViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.ActivityRateLK IsNot Nothing Then
                    Return FilterLookup("ActivityRate", Me.ActivityRateLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' The language lookup comes from the parent collection when one exists. The setter raises
    ''' Language only when ChangePropertyValue reports a change.
    ''' </summary>
    Public Property LanguageLK As List(Of LKLanguageViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.LanguageLK
            Else
                Return m_LanguageLK
            End If


        End Get
        Set(value As List(Of LKLanguageViewModel))
            If ChangePropertyValue(m_LanguageLK, value, "") Then
                Me.RaisePropertyChanged("Language")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A list from GetAvailableLK wins and is copied with ToList. Otherwise LanguageLK is filtered
    ''' under the name Language, or Nothing is returned when it is absent.
    ''' </summary>
    Public ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKLanguageViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.LanguageLK IsNot Nothing Then
                    Return FilterLookup("Language", Me.LanguageLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Shared through the parent collection like the other lookups. The change event name is
    ''' "TortenixForm".
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If


        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If ChangePropertyValue(m_TortenixFormLK, value, "") Then
                Me.RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same precedence as the other Available lookups: GetAvailableLK first, then
    ''' FilterLookup on TortenixFormLK, then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKTortenixFormViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.TortenixFormLK IsNot Nothing Then
                    Return FilterLookup("TortenixForm", Me.TortenixFormLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Shared through ParentCollection like the lookups above. Writes go to m_ProspectusLK and
    ''' raise Prospectus on change.
    ''' </summary>
    Public Property ProspectusLK As List(Of LKProspectusViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ProspectusLK
            Else
                Return m_ProspectusLK
            End If


        End Get
        Set(value As List(Of LKProspectusViewModel))
            If ChangePropertyValue(m_ProspectusLK, value, "") Then
                Me.RaisePropertyChanged("Prospectus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the list from GetAvailableLK if present. Otherwise it filters ProspectusLK under the
    ''' name Prospectus, or returns Nothing when there is no list.
    ''' </summary>
    Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKProspectusViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.ProspectusLK IsNot Nothing Then
                    Return FilterLookup("Prospectus", Me.ProspectusLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Reads the parent collection's resource group list while attached to one. A set raises
    ''' ResourceGroup only after a real change.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ResourceGroupLK
            Else
                Return m_ResourceGroupLK
            End If


        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            If ChangePropertyValue(m_ResourceGroupLK, value, "") Then
                Me.RaisePropertyChanged("ResourceGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back from GetAvailableLK to FilterLookup on ResourceGroupLK. The result is Nothing
    ''' only when both sources are missing.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKResourceGroupViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.ResourceGroupLK IsNot Nothing Then
                    Return FilterLookup("ResourceGroup", Me.ResourceGroupLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Service types are shared from the parent collection. A setter change raises ServiceType.
    ''' </summary>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.ServiceTypeLK
            Else
                Return m_ServiceTypeLK
            End If


        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            If ChangePropertyValue(m_ServiceTypeLK, value, "") Then
                Me.RaisePropertyChanged("ServiceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK has precedence. Otherwise ServiceTypeLK is filtered under the name
    ''' ServiceType, and Nothing comes back when it is absent.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKServiceTypeViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.ServiceTypeLK IsNot Nothing Then
                    Return FilterLookup("ServiceType", Me.ServiceTypeLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' The subject lookup follows the same parent-first rule. A change raises Subject.
    ''' </summary>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.SubjectLK
            Else
                Return m_SubjectLK
            End If


        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then
                Me.RaisePropertyChanged("Subject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a new list from GetAvailableLK if it yields one. Otherwise it returns SubjectLK
    ''' filtered under the name Subject, or Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKSubjectViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.SubjectLK IsNot Nothing Then
                    Return FilterLookup("Subject", Me.SubjectLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' The teacher list comes from the parent collection when set. A local change raises Teacher.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.TeacherLK
            Else
                Return m_TeacherLK
            End If


        End Get
        Set(value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(m_TeacherLK, value, "") Then
                Me.RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prefers GetAvailableLK, then FilterLookup on TeacherLK, and finally Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKTeacherViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.TeacherLK IsNot Nothing Then
                    Return FilterLookup("Teacher", Me.TeacherLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' VAT codes are shared from the parent collection. The setter raises VATCode when
    ''' ChangePropertyValue reports a change.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VATCodeLK
            Else
                Return m_VATCodeLK
            End If


        End Get
        Set(value As List(Of LKVATCodeViewModel))
            If ChangePropertyValue(m_VATCodeLK, value, "") Then
                Me.RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A list from GetAvailableLK is copied out. Otherwise VATCodeLK is filtered under the name
    ''' VATCode, or Nothing is returned.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKVATCodeViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.VATCodeLK IsNot Nothing Then
                    Return FilterLookup("VATCode", Me.VATCodeLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Academic years are read from the parent collection when there is one. A local change raises
    ''' AcademicYear.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.AcademicYearLK
            Else
                Return m_AcademicYearLK
            End If


        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                Me.RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetAvailableLK first, then FilterLookup on AcademicYearLK under the name AcademicYear, then
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKAcademicYearViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.AcademicYearLK IsNot Nothing Then
                    Return FilterLookup("AcademicYear", Me.AcademicYearLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Academic year terms are shared through the parent collection. A change raises
    ''' AcademicYearTerm.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get

            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.AcademicYearTermLK
            Else
                Return m_AcademicYearTermLK
            End If


        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            If ChangePropertyValue(m_AcademicYearTermLK, value, "") Then
                Me.RaisePropertyChanged("AcademicYearTerm")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the Available lookups, with the same precedence: GetAvailableLK copied with ToList,
    ''' then FilterLookup on AcademicYearTermLK, then Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get

            Dim LookupFromParentModel = GetAvailableLK(Of LKAcademicYearTermViewModel)()

            If LookupFromParentModel IsNot Nothing Then

                Return LookupFromParentModel.ToList

            Else

                If Me.AcademicYearTermLK IsNot Nothing Then
                    Return FilterLookup("AcademicYearTerm", Me.AcademicYearTermLK)
                Else
                    Return Nothing
                End If

            End If

        End Get

    End Property

    ''' <summary>
    ''' Reads the description from the selected activity lookup row. The attribute names
    ''' tblActivity, column ActivityDsc and a maximum length of 100. Design mode returns fixed text
    ''' so a designer has something to show. At run time the null-conditional read yields Nothing
    ''' when no activity row is selected.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                Return Activity_ActivityLK?.ActivityDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the first say. When it reports an override, Value as it comes back from
    ''' that call is returned. Otherwise XperiosLanguage supplies the string for key ActivityDsc,
    ''' with Activity passed as the default text.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_ActivityDsc", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. Notspecified falls back to
    ''' ViewMode, where every mode except Simple shows the field. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_ActivityDsc")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        ' In Simple mode an empty description hides the field. With no activity
                        ' selected the description is Nothing, and VB treats Nothing = "" as True,
                        ' so the field is hidden in that case too.
                        If Me.Activity_ActivityDsc = "" Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable, so If(..., Guid.Empty) turns a missing activity row into Guid.Empty. Design
    ''' mode returns a parsed constant Guid instead of reading any lookup.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Activity_ActivityGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Activity_ActivityLK?.ActivityGroup, Guid.Empty)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override comes from user code through UserGetLabelDsc. Otherwise the language key
    ''' ActivityGroup is used, with Activity Group as the default text.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_ActivityGroup", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from user code are returned directly. For Notspecified the Simple branch has
    ''' no value test, so the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_ActivityGroup")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Kept nullable, so Nothing comes back both when no activity is selected and when the selected
    ''' row has no resource group.
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")>
    Public ReadOnly Property Activity_ResourceGroup As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Activity_ActivityLK?.ResourceGroup
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key ResourceGroup with Resource Group as the default text, unless user code overrides
    ''' it.
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_ResourceGroup", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Resolves visibility in order: user code first, then ViewMode. Only Simple mode can hide the
    ''' field, and only when the value is Nothing.
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_ResourceGroup")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        ' For example, in Simple mode with no activity chosen,
                        ' Activity_ResourceGroup is Nothing, so the field is hidden. Any Guid,
                        ' including Guid.Empty, keeps it shown.
                        If Me.Activity_ResourceGroup Is Nothing Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' False both in design mode and when no activity is selected, because If(..., False) replaces
    ''' the Nothing from the null-conditional read.
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")>
    Public ReadOnly Property Activity_RequiresSubjects As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Activity_ActivityLK?.RequiresSubjects, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key RequiresSubjects with Requires Subjects as the default text, unless user code
    ''' overrides it.
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_RequiresSubjects", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' The flag has no empty state to test, so Simple mode shows it even when it is False. Only
    ''' user code returning Hide, or an unexpected enum value, hides it.
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_RequiresSubjects")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, like ResourceGroup. Nothing is returned when no activity is selected or the row
    ''' has no report discipline.
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")>
    Public ReadOnly Property Activity_ReportDiscipline As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Activity_ActivityLK?.ReportDiscipline
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key ReportDiscipline with Report Discipline as the default text, unless user code
    ''' overrides it.
    ''' </summary>
    Public ReadOnly Property Activity_ReportDiscipline_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_ReportDiscipline", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Same resolution order as Activity_ResourceGroup_Visible. User code decides first, and under
    ''' Notspecified only Simple mode with a Nothing value hides the field.
    ''' </summary>
    Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_ReportDiscipline")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        ' Nothing here covers both a missing activity row and a row with no
                        ' discipline set.
                        If Me.Activity_ReportDiscipline Is Nothing Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for Activity_Archive, looked up under key Archive with Archive as the default text
    ''' unless user code overrides it.
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_Archive", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' There is no value test in the Simple branch, so under Notspecified the field is shown in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_Archive")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group description of the selected activity row. The attribute gives tblActivityGroup as the
    ''' table and caps the length at 30. It is Nothing when no activity is selected.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property Activity_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityGroupDsc Value)"
            Else
                Return Activity_ActivityLK?.ActivityGroupDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses key ActivityGroupDsc but the same default text, Activity Group, as the
    ''' Activity_ActivityGroup label. The two can therefore only be told apart through the language
    ''' string or a user override.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_ActivityGroupDsc", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' User code decides first. Under Notspecified, Simple mode hides the field when the group
    ''' description is empty, and other modes always show it.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_ActivityGroupDsc")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        ' A Nothing description counts as empty here, so a missing activity row
                        ' hides the field in Simple mode.
                        If Me.Activity_ActivityGroupDsc = "" Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher activity type description from the selected activity row. The attribute gives
    ''' tblTeacherActivityType as the table and caps the length at 100. It is Nothing when no
    ''' activity is selected.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherActivityTypeDsc Value)"
            Else
                Return Activity_ActivityLK?.TeacherActivityTypeDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key TeacherActivityTypeDsc with Teacher Activity Type as the default text, unless user
    ''' code overrides it.
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_TeacherActivityTypeDsc", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Hidden by user code returning Hide, or in Simple mode when the description is empty or
    ''' Nothing. It is shown in all other cases under Notspecified.
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_TeacherActivityTypeDsc")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        If Me.Activity_TeacherActivityTypeDsc = "" Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1. At run time If(..., 0) turns a missing activity row into 0.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property Activity_TeacherActivityCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Activity_ActivityLK?.TeacherActivityCategory, 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key TeacherActivityCategory with Teacher Activity Category as the default text, unless
    ''' user code overrides it.
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityCategory_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("Activity_TeacherActivityCategory", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If

            Return Value
        End Get
    End Property
    Public ReadOnly Property Activity_TeacherActivityCategory_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("Activity_TeacherActivityCategory")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        ' Zero counts as empty in Simple mode. With no activity selected the
                        ' category is 0 and the field is hidden, while the design-mode value 1
                        ' keeps it visible in a designer.
                        If Me.Activity_TeacherActivityCategory = 0 Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read from ActivityPlan_ActivityPlanLK, the selected activity plan row, rather than from the
    ''' activity row. The attribute gives tblActivityPlan as the table and caps the length at 100.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            Else
                Return ActivityPlan_ActivityPlanLK?.ActivityPlanDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key ActivityPlanDsc with Activity Plan as the default text, unless user code overrides
    ''' it.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
        Get
            Dim Value As String = ""
            Dim Override = Me.UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", Value)

            If Not Override Then
                Value = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If

            Return Value
        End Get
    End Property
    ''' <summary>
    ''' User code decides first. Under Notspecified, only Simple mode can hide the field, and only
    ''' when the plan description is empty.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
        Get
            Dim UserVisible = UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")

            Select Case UserVisible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim Mode As ListModifyViewModeEnum = Me.ViewMode
                    'NOTE: Based on this.. for the simple example field you may need to add code to drive its visiblity
                    '...other properties in the code module will have similar
                    If Mode = ListModifyViewModeEnum.Simple Then
                        ' With no activity plan selected, the description is Nothing, which
                        ' compares equal to "", so the field is hidden in Simple mode.
                        If Me.ActivityPlan_ActivityPlanDsc = "" Then
                            Return False
                        End If
                    Else
                        Return True

                    End If

                    Return True

                Case Else : Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a parsed constant Guid. Otherwise the value is ServiceType read from the
    ''' selected activity plan row.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ServiceType")>
    Public ReadOnly Property ActivityPlan_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ActivityPlan_ActivityPlanLK?.ServiceType
            End If
        End Get
    End Property

End Class
