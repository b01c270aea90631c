' Presents a single link between an audition and a subject for editing and display, wrapping an
' item model that holds three Guids: the record's own key, the audition and the subject. Each
' field has a read/write property plus label, visibility and tooltip companions that users can
' override. Reads fall back from the item model to the lookup view model. Writes mark the model
' modified and flag either the parent collection or the item itself. GetItem loads lookups when
' the item stands alone and then fetches through the proxy, and Save chains validation, user
' hooks, the update and a sync update in that order.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Partial Public Class AuditionSubjectViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel
#Region "Parent Collection"
    Private m_ParentCollection As AuditionSubjectViewModelCollection
    Property ParentCollection As AuditionSubjectViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As AuditionSubjectViewModelCollection)
            ' ChangePropertyValue is called with an empty name, so this block raises the
            ' notification itself. On a change it also hands the same collection to the base class
            ' as ParentListCollection, so the base class and this class see the same parent.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#End Region
#Region "Item Model Properties"

    ''' <summary>
    ''' This is a typed view of the base class's ItemModelBase, so every field property below reads
    ''' and writes the model held by the base class.
    ''' </summary>
    Property ItemModel As Tortenix.Models.AuditionSubjectModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Tortenix.Models.AuditionSubjectModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblAuditionSubject", "AuditionSubject")>
    Property AuditionSubject As Guid
        Get
            ' The lookup order is design mode first, then the loaded item model, then the lookup
            ' view model's "ID" column. If neither source exists, the getter returns the default
            ' Guid.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AuditionSubject
            ElseIf LKAuditionSubjectViewModel IsNot Nothing Then
                Return LKAuditionSubjectViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value must be captured before ChangePropertyValue overwrites the model
            ' field, because PropertyModified receives it afterwards. The setter dereferences
            ' ItemModel directly, so the item model must be assigned before any write.
            Dim OldValue As Guid = ItemModel.AuditionSubject
            If ChangePropertyValue(ItemModel.AuditionSubject, value, "AuditionSubject") Then
                Me.RaisePropertyChanged("AuditionSubject")
            End If
            ' MarkAsModified and the modified flag run even when the value did not change. An
            ' attached item sets Modified on its parent collection; a standalone item sets its own
            ' flag.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("AuditionSubject", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property AuditionSubject_Label As String
        Get
            Dim ss As String = ""
            ' A user-supplied label wins when UserGetLabelDsc returns True and fills ss. Otherwise
            ' the text table is asked for "AuditionSubject", with "Audition Subject" as the
            ' fallback text.
            If Not UserGetLabelDsc("AuditionSubject", ss) Then
                Return EnsembleViewModel.GetTextString("AuditionSubject", "Audition Subject")
            End If
            Return ss
        End Get
    End Property

    Public ReadOnly Property AuditionSubject_Visible As Boolean
        Get
            ' User code decides first. Under Default, both view-mode branches return True, so the
            ' field shows in every mode. An enum value not handled here falls through to False.
            Select Case UserCodeCheckVisibility("AuditionSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AuditionSubject_ToolTip As String
        Get
            ' An empty user tooltip is replaced by the fixed prompt; any non-empty user text is
            ' returned unchanged.
            Dim ReturnDsc As String = UserDefinedToolTip("AuditionSubject")
            If (ReturnDsc = "") Then
                ReturnDsc = "Enter AuditionSubject"
            End If
            Return ReturnDsc
        End Get
    End Property


    <VSEditor("tblAuditionSubject", "Audition")>
    Property Audition As Guid
        Get
            ' This follows the same fallback order as AuditionSubject, but reads the "Audition"
            ' column from the lookup view model.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Audition
            ElseIf LKAuditionSubjectViewModel IsNot Nothing Then
                Return LKAuditionSubjectViewModel.GetValue(Of Guid)("Audition")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' As with AuditionSubject, the old value is taken before the change, and the modified
            ' flags are set whether or not the value differed.
            Dim OldValue As Guid = ItemModel.Audition
            If ChangePropertyValue(ItemModel.Audition, value, "Audition") Then
                Me.RaisePropertyChanged("Audition")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("Audition", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim ss As String = ""
            If Not UserGetLabelDsc("Audition", ss) Then
                Return EnsembleViewModel.GetTextString("Audition", "Audition")
            End If
            Return ss
        End Get
    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip As String
        Get
            Dim ReturnDsc As String = UserDefinedToolTip("Audition")
            If (ReturnDsc = "") Then
                ReturnDsc = "Enter Audition"
            End If
            Return ReturnDsc
        End Get
    End Property


    <VSEditor("tblAuditionSubject", "Subject")>
    Property [Subject] As Guid
        Get
            ' This follows the same fallback order again, reading the "Subject" column. The
            ' Subject_SubjectLK cache below compares its ID against this value.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            ElseIf LKAuditionSubjectViewModel IsNot Nothing Then
                Return LKAuditionSubjectViewModel.GetValue(Of Guid)("Subject")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Writing Subject does not clear m_Subject_SubjectLK. The lookup getter notices the ID
            ' mismatch on its next read and rescans.
            Dim OldValue As Guid = ItemModel.Subject
            If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                Me.RaisePropertyChanged("Subject")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            Else
                Modified = True
            End If
            PropertyModified("Subject", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim ss As String = ""
            If Not UserGetLabelDsc("Subject", ss) Then
                Return EnsembleViewModel.GetTextString("Subject", "Subject")
            End If
            Return ss
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim ReturnDsc As String = UserDefinedToolTip("Subject")
            If (ReturnDsc = "") Then
                ReturnDsc = "Enter Subject"
            End If
            Return ReturnDsc
        End Get
    End Property


    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins; zero or a negative result gives the default. For
            ' example, 0 gives 800 and 1024 gives 1024. UserGetFormWidth is called twice on the
            ' positive path.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Height uses the same rule: a positive user value is used, otherwise 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property
#End Region
#Region "Item LK model vmLK collection"
    Private Property vmLK As ObservableCollection(Of ILKAuditionSubjectViewModel)
#End Region
#Region "LK Property Values"
    'These properties enable the LK to have a display name. It also allows other models to reference this object as a foreign Key
    Public ReadOnly Property LKAuditionSubjectViewModel As LKAuditionSubjectViewModel
        Get
            ' The base LKViewModel is filled by InitLookupViewModel below; this property narrows
            ' it to the audition-subject lookup type.
            Return MyBase.LKViewModel
        End Get
    End Property

#End Region
#Region "Parent Derived Properties"
    'These properties enable the LK is wired back to the parent structure

    Public ReadOnly Property ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
        Get
            ' Both parent properties return Nothing for a standalone item instead of throwing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property


    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Constructor for the model
    ''' </summary>
    Public Sub New(ByVal ParentCollection As AuditionSubjectViewModelCollection, ByVal Attach As Boolean)
        ' Assigning through the property rather than the field also sets the base
        ' ParentListCollection. An attached item adds itself to the parent's vmList before
        ' initialisation runs.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "AuditionSubjects"
        ' The menu toolbar is only defined outside design mode, so the designer instance built
        ' below skips it.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

#End Region
#Region "Loading Routines"
    ''' <summary>
    ''' Nothing is loaded here. GetItem calls this right after assigning the fetched model and
    ''' before AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub
#End Region

#Region "Save Routines"
#End Region
#Region "Modify Code"
#End Region
#Region "Lookup lists"

    ''' <summary>
    ''' Initialised the LK viewmodel, and assigns it to the Viewmodel properties.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' The lookup view model starts with a new, empty lookup model. Until it is replaced, the
        ' field getters prefer ItemModel whenever that exists.
        Dim vm As New LKAuditionSubjectViewModel()
        vm.LKAuditionSubjectModel = New Tortenix.Models.LKAuditionSubjectModel()
        Me.LKViewModel = vm
    End Sub


#End Region


#Region "Audition Lookups"
    ''' <summary>
    ''' Holds all avaliable Audition LK items. If the Audition is part of a parent collection then a child exeption is thrown
    ''' 
    ''' </summary>
    ''' <value> list containing all Audition LK</value>
    ''' <returns>list containing all Audition LK</returns>
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            ' Reading this list is only allowed when the item has no parent collection; attached
            ' items get an exception rather than a list. The setter has no such check.
            If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to AuditionLK When using this model with a parent collection")
            Return m_AuditionLK
        End Get
        Set(value As List(Of LKAuditionViewModel))
            ' A changed list raises "Audition" so that bindings on the audition field re-read.
            If ChangePropertyValue(m_AuditionLK, value, "") Then
                RaisePropertyChanged("Audition")
            End If

        End Set
    End Property
    Private m_AuditionLK As List(Of LKAuditionViewModel)
    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            Dim vm As IEnumerable(Of LKAuditionViewModel)
            ' The base class's GetAvailableLK takes priority whenever it returns a sequence.
            ' Otherwise archived entries are removed from AuditionLK; if AuditionLK was never
            ' loaded, the result is Nothing.
            vm = GetAvailableLK(Of LKAuditionViewModel)()
            If vm IsNot Nothing Then
                Return vm.ToList()
            Else
                If AuditionLK IsNot Nothing Then
                    Return AuditionLK.Where(Function(x) x.Archive = False).ToList()
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

#End Region

#Region "Subject Lookups"
    ''' <summary>
    ''' Holds all avaliable Subject LK items. If the Subject is part of a parent collection then the list is read from the parent and the collection is attached to it. 
    ''' If not part of a parent collection then holds the collection of LK for the current view model
    ''' </summary>
    ''' <value> list containing all Subject LK</value>
    ''' <returns>list containing all Subject LK</returns>
    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            ' Attached items share the parent collection's subject list. The setter writes only
            ' the local field, which the getter ignores while a parent is set.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.SubjectLK
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(value As List(Of LKSubjectViewModel))
            If ChangePropertyValue(m_SubjectLK, value, "") Then
                RaisePropertyChanged("Subject")
            End If

        End Set
    End Property
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim vm As IEnumerable(Of LKSubjectViewModel)
            ' This uses the same precedence as AvailableAuditionLK. For example, a SubjectLK of
            ' three entries with one archived yields a two-entry list.
            vm = GetAvailableLK(Of LKSubjectViewModel)()
            If vm IsNot Nothing Then
                Return vm.ToList()
            Else
                If SubjectLK IsNot Nothing Then
                    Return SubjectLK.Where(Function(x) x.Archive = False).ToList()
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' This caches the lookup entry matching Subject, so repeated display-property reads avoid
    ''' rescanning the list.
    ''' </summary>
    Private m_Subject_SubjectLK As LKSubjectViewModel
    Property Subject_SubjectLK As LKSubjectViewModel
        Get
            ' When the parent record card is exactly a SubjectViewModel (an exact type match, not
            ' a subclass), that card's own lookup view model is returned without consulting any
            ' list or the cache.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(SubjectViewModel) Then
                Return DirectCast(ParentCollection.ParentRecordCardViewModel, SubjectViewModel).LKSubjectViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.SubjectLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso SubjectLK Is Nothing Then ' this is link the Audition subject model being used as a stand alone as part of the Designer
                Return Nothing
            ElseIf m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Subject Then
                m_Subject_SubjectLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each itm In ParentCollection.SubjectLK
                        If itm.ID = Subject Then
                            m_Subject_SubjectLK = itm
                            Exit For
                        End If
                    Next
                Else
                    For Each itm In SubjectLK
                        If itm.ID = Subject Then
                            m_Subject_SubjectLK = itm
                            Exit For
                        End If
                    Next
                End If

            End If
            Return m_Subject_SubjectLK
        End Get
        Set(value As LKSubjectViewModel)
            ' The value is cached first. Subject is written only when the new entry is non-null
            ' and its ID differs. Assigning Nothing just clears the cache, so the next read scans
            ' again.
            m_Subject_SubjectLK = value
            If m_Subject_SubjectLK IsNot Nothing AndAlso Subject <> m_Subject_SubjectLK.ID Then
                ' Writing Subject already sets the modified flags through its own setter; the
                ' lines after it set them again.
                Subject = m_Subject_SubjectLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Subject_DisplayName As String
        Get
            ' All the derived subject properties below read through Subject_SubjectLK, so they
            ' follow its parent-card, list and cache rules. A missing lookup gives Nothing.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Dim LK As LKSubjectViewModel
                LK = Subject_SubjectLK
                If LK Is Nothing Then Return Nothing
                Return LK.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SubjectDsc Value)"
            Else
                Dim LK As LKSubjectViewModel
                LK = Subject_SubjectLK
                If LK Is Nothing Then Return Nothing
                Return LK.SubjectDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim ss As String = ""
            ' The user override is keyed "Subject_SubjectDsc", while the text table fallback is
            ' keyed "SubjectDsc".
            If Not UserGetLabelDsc("Subject_SubjectDsc", ss) Then
                Return EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
            End If
            Return ss
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' In display mode, an empty description hides the field. In VB a
                            ' Nothing string compares equal to "", so a missing lookup entry hides
                            ' it too.
                            If Subject_SubjectDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblSubject", "SubjectImage")>
    Public ReadOnly Property Subject_SubjectImage As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKSubjectViewModel
                LK = Subject_SubjectLK
                ' With no lookup entry, the nullable result has no value, which the visibility
                ' rule below treats as hidden in display mode.
                If LK Is Nothing Then Return Nothing
                Return LK.SubjectImage
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectImage_Label As String
        Get
            Dim ss As String = ""
            If Not UserGetLabelDsc("Subject_SubjectImage", ss) Then
                Return EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
            End If
            Return ss
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectImage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectImage")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            ' Display mode hides the image when there is none, whether the entry
                            ' lacks one or no entry was found. Other modes show it.
                            If Not Subject_SubjectImage.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblSubject", "Archive")>
    Public ReadOnly Property Subject_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKSubjectViewModel
                LK = Subject_SubjectLK
                ' A missing lookup entry reads as not archived.
                If LK Is Nothing Then Return False
                Return LK.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim ss As String = ""
            If Not UserGetLabelDsc("Subject_Archive", ss) Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return ss
        End Get
    End Property

    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region
    Public Shared ReadOnly Property AuditionSubjectViewModel_DesignMode() As AuditionSubjectViewModel
        Get
            ' The designer instance is attached to a fresh empty collection, so the constructor
            ' adds it to that collection's vmList. The model is assigned directly through
            ' ItemModelBase.
            Dim vm As New AuditionSubjectViewModel(New AuditionSubjectViewModelCollection(), True)
            Dim model As New Tortenix.Models.AuditionSubjectModel()
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

    Public ReadOnly Property AuditionSubjects_ColLabel As String
        Get
            ' Column headings come from the language table, with English text as the fallback.
            Return Language.GetLanguageString("AuditionSubjects_ColLabel", "Audition Subject(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableSubject_ColLabel As String
        Get
            Return Language.GetLanguageString("AvailableSubject_ColLabel", "Avaliable Subject")
        End Get
    End Property

    ''' <param name="ID">The ID of the Audition Subject ViewModel to be Loaded</param>
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = Nothing) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The ID is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = Nothing) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The mask is stored on the instance before UpdateRequired is checked. When no update is
        ' required, a new reply is returned and nothing is fetched or changed.
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then
            Return New Tortenix.Xperios.Core.ServerReplyContext()
        End If

        ' Only standalone items load their own lookups, and only once. Attached items read the
        ' subject list from the parent collection.
        If ParentCollection Is Nothing AndAlso LookupsLoaded = False Then
            Me.LookupsLoaded = Await LoadLookups()

        End If

        BeforeGetItem()
        Dim AuditionSubjectProxy As New AuditionSubjectProxy
        Dim Reply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Models.AuditionSubjectModel) = Await AuditionSubjectProxy.GetAuditionSubjectAsync(ID, False)
        If Reply.Success Then
            ' A successful reply with no model is turned into a failure carrying a "not found"
            ' message that includes the requested ID.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("AuditionSubject with ID {0} not found", Me.ID), "", "")
                Return Reply.ToServerReplyContext()
            Else
                ' Assigning the model comes before LoadLinkedTables and AfterGetItem, so both see
                ' the fetched data.
                ItemModel = Reply.Model
                LoadLinkedTables()
                AfterGetItem()
                ' An empty property name tells INotifyPropertyChanged listeners that every
                ' property changed, so all bindings refresh at once.
                RaisePropertyChanged("")
                ' Modified is cleared last, so any flags raised while loading or in AfterGetItem
                ' do not leave a freshly loaded item marked dirty.
                Modified = False
            End If
        End If
        Return Reply.ToServerReplyContext()
    End Function

#Region "Save Routines"
    Public Overrides Async Function [Save]() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim Reply As Tortenix.Xperios.Core.ServerReplyContext
        ' Each stage runs only if the previous one succeeded, and the first failing reply is
        ' returned as is. The order is OKToSave, BeforeUpdateUserCode, the server update, then
        ' AfterUpdateUserCode.
        Reply = OKToSave()
        If Reply.Success Then
            Reply = Await BeforeUpdateUserCode()
            If Reply.Success Then
                Dim AuditionSubjectProxy As New AuditionSubjectProxy
                Reply = Await AuditionSubjectProxy.UpdateAuditionSubjectAsync(ItemModel, False)
                If Reply.Success Then
                    Reply = Await AfterUpdateUserCode()
                    If Reply.Success Then
                        ' Only after every stage succeeds is Modified cleared and the sync data
                        ' pushed. The reply from AfterUpdateUserCode is the one returned, and the
                        ' sync call's outcome does not affect it.
                        Modified = False
                        Await UpdateLKData(AuditionSubjectProxy)
                    Else
                        Return Reply
                    End If
                Else
                    Return Reply
                End If
            Else
                Return Reply
            End If
        End If
        Return Reply
    End Function


    Public Async Function UpdateLKData(ByVal AuditionSubjectProxy As AuditionSubjectProxy) As Task
        ' An added or modified model sends all three Guids as a sync record. A deleted model sends
        ' only its AuditionSubject key. A model in neither state sends nothing.
        If (ItemModel.WasAddedOrModified()) Then
            Dim AuditionSubjectSyncModel As New Tortenix.Models.syncAuditionSubjectModel() With {.AuditionSubject = AuditionSubject, .Audition = Audition, .Subject = [Subject]}
            Await AuditionSubjectProxy.UpdateAuditionSubjectToSyncAsync(True, AuditionSubjectSyncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await AuditionSubjectProxy.DeleteAuditionSubjectToSyncAsync(True, AuditionSubject, False)
        End If
    End Function
#End Region

#Region "Load lookups"
    ''' <summary>
    ''' Loads the Audition and Subject lookup tables
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before any await, so a second call made while loading is still in
        ' progress returns True before the lists are filled.
        If LookupsLoaded Then Return True
        LookupsLoaded = True
        Dim AuditionProxy As New AuditionProxy
        ' ConfigureAwait(False) lets the rest of this method continue off the caller's context, so
        ' the list setters and change notifications that follow may run on a thread-pool thread.
        Dim Reply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKAuditionModel) = Await AuditionProxy.AuditionLookupAsync("", False).ConfigureAwait(False)
        Dim AuditionLKList As List(Of LKAuditionViewModel) = New List(Of LKAuditionViewModel)
        If Reply.Success Then
            For Each AuditionModel As Tortenix.Models.LKAuditionModel In Reply.ModelList
                Dim LK As New LKAuditionViewModel() With {.LKAuditionModel = AuditionModel}
                AuditionLKList.Add(LK)
            Next
            AuditionLK = AuditionLKList
        Else
            ' A failed lookup leaves an empty list rather than Nothing, so AvailableAuditionLK
            ' then returns an empty list instead of Nothing.
            AuditionLK = New List(Of LKAuditionViewModel)
        End If
        RaisePropertyChanged("AvailableAuditionLK")
        RaisePropertyChanged("Audition_DisplayName")
        RaisePropertyChanged("Audition_DisplayName")

        Dim SubjectProxy As New SubjectProxy
        ' The subject lookup is only requested after the audition lookup has finished, and it is
        ' handled the same way. A failure likewise leaves an empty SubjectLK.
        Dim Reply1 As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKSubjectModel) = Await SubjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
        Dim SubjectLKList As List(Of LKSubjectViewModel) = New List(Of LKSubjectViewModel)
        If Reply1.Success Then
            For Each SubjectModel As Tortenix.Models.LKSubjectModel In Reply1.ModelList
                Dim LK As New LKSubjectViewModel() With {.LKSubjectModel = SubjectModel}
                SubjectLKList.Add(LK)
            Next
            SubjectLK = SubjectLKList
        Else
            SubjectLK = New List(Of LKSubjectViewModel)
        End If
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")
        RaisePropertyChanged("Subject_DisplayName")

        Return True
    End Function

#End Region

End Class
