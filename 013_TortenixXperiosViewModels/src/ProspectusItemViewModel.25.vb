' Adds prospectus-item behaviour to the list view model. FilterLookup limits the service-type
' choices according to the parent collection's settings. Language records are either created
' locally by DefineDefaultLanguageItem or fetched once by GetProspectusItemLanguageAsync, and both
' paths share the LanguageLoaded flag. The save pipeline validates the age and school-year ranges,
' syncs translations when needed, and then saves the language collection after the item update. It
' also provides a drag-and-drop command whose drop work runs on a background task.
Imports System.ComponentModel
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.FilterModels
Imports VelneNor.SDKCore.Utility

Partial Public Class ProspectusItemViewModel
	Inherits ListModifyItemBaseViewModel
	Implements IDragAndDropCollectionViewModel



#Region " View Models "

#End Region

#Region " Constructors  "

#End Region

#Region " List Model Properties and Index "

#Region " Lookup Lists "
       ''' <summary>
       ''' The <c>FilterLookup</c> method is used to filter a specific Lookup List object.
       ''' </summary>
       ''' <param name="LKName">The name of the Lookup List object.</param>
       ''' <param name="LKList">The Lookup List object.</param>
       ''' <returns>The filtered Lookup List object.</returns>
       Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)

           ' Only "ServiceType" is narrowed here, and archived entries are dropped in every
           ' branch. The parent collection's flags are tested in order: venue-based first, then
           ' assignable. Any other lookup name goes to the base filter unchanged.
           Select Case LKName
               Case "ServiceType"
                   If Me.ParentCollection.VenueBasedProspectus Then
                       If Me.ParentCollection.ContactCategory = XperiosEnums.ContactCategoryEnum.Venue Then
                           Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso (CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = Models.ServiceTypeModel.ServiceTypeCategoryEnum.ProgrammeOffering OrElse CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = Models.ServiceTypeModel.ServiceTypeCategoryEnum.OnlineCourseOffering)).ToList
                       Else
                           ' Non-venue contacts in a venue-based prospectus compare the raw
                           ' category values 1 and 12 rather than named enum members.
                           Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso (CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 1 OrElse CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 12)).ToList
                       End If
                   ElseIf Me.ParentCollection.Assignable Then
                       ' Assignable collections keep only the categories that ServiceTypeModel
                       ' reports as direct tuition.
                       Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso Models.ServiceTypeModel.IsDirectTuitionServiceType(CType(CType(x, ILKServiceTypeViewModel).ServiceTypeCategory, Models.ServiceTypeModel.ServiceTypeCategoryEnum))).ToList
                   Else
                       ' The fallback branch keeps indirect-tuition categories plus DraftSchedule.
                       Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso (Models.ServiceTypeModel.IsIndirectTuitionServiceType(CType(CType(x, ILKServiceTypeViewModel).ServiceTypeCategory, Models.ServiceTypeModel.ServiceTypeCategoryEnum)) OrElse CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = Models.ServiceTypeModel.ServiceTypeCategoryEnum.DraftSchedule)).ToList
                   End If

               Case Else
                   Return MyBase.FilterLookup(LKName, LKList)
           End Select
       End Function

#End Region

#Region " Properties "

#Region " Lookup Lists "

       ''' <summary>
       ''' The <c>DefineDefaultLanguageItem</c> method is used to create the only initial language record from the ProspectusItem object.
       ''' </summary>
       Protected Friend Sub DefineDefaultLanguageItem()
           ' The first record uses the configured current language and takes its title from the
           ' activity description. It gets an empty description.
           Dim NewLanguageItem As ProspectusItemLanguageViewModel = Me.AddProspectusItemLanguage
           NewLanguageItem.ProspectusItemLanguage = Guid.NewGuid
           NewLanguageItem.Language = XperiosViewModel.CurrentConfiguration.Language
           NewLanguageItem.DescriptionDetail = ""
           NewLanguageItem.Title = Me.Activity_ActivityDsc

           ' Each supported language adds one more record. These records get only a new key, the
           ' language and the parent item reference, so their title and description stay unset.
           For Each lang In Me.ParentCollection.SupportedLanguages
               Dim NewAdditionalLanguageItem As ProspectusItemLanguageViewModel = Me.AddProspectusItemLanguage
               NewAdditionalLanguageItem.ProspectusItemLanguage = Guid.NewGuid
               NewAdditionalLanguageItem.Language = lang.Language
               NewAdditionalLanguageItem.ProspectusItem = Me.ProspectusItem
           Next

           ' Setting the flag stops GetProspectusItemLanguageAsync from later fetching from the
           ' server and replacing these unsaved records.
           LanguageLoaded = True
           Me.ProspectusItemLanguageViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
       End Sub

#End Region

#Region " Properties "

       Public Property AllowDrag As Boolean Implements IDragAndDropCollectionViewModel.AllowDrag
           Get
               Return m_AllowDrag
           End Get
           Set
               ' ChangePropertyValue is relied on to report whether the value actually changed, so
               ' assigning the same value raises no notification.
               If ChangePropertyValue(m_AllowDrag, Value, "") Then
                   RaisePropertyChanged("AllowDrag")
               End If
           End Set
       End Property

#End Region

#Region " Commands "

       ''' <summary>
       ''' The <c>DropCommand</c> command is used on Drop of an object indicating that we want to make the dragged object 'Drop' on the current object or position in the ViewModelCollection.
       ''' </summary>
       Public ReadOnly Property DropCommandCommand As Object Implements IDragAndDropCollectionViewModel.DropCommandCommand
           Get
               ' The command is built lazily on first access and then cached, so every binding
               ' shares one instance. The factory is resolved through Bootstrapper at that moment.
               If m_DropCommandCommand Is Nothing Then
                   Dim oCmdFact As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                   m_DropCommandCommand = oCmdFact.CreateCommandInstance(AddressOf DropCommandCommandExecute, AddressOf DropCommandCommandCanExecute)
               End If

               Return m_DropCommandCommand
           End Get
       End Property
       Private Function DropCommandCommandCanExecute(Param As Object) As Boolean
           Return Me.DropCanExecute(Param)
       End Function
       Private Sub DropCommandCommandExecute(Param As Object)
           ' The drop runs on a thread-pool task and is not awaited, so the command returns before
           ' DropExecuteAsync completes.
           Task.Run(Function() Me.DropExecuteAsync(Param))
       End Sub
       ''' <summary>
       ''' The <c>CanExecute</c> method returns a boolean results determining if a given process can be executed.
       ''' </summary>
       Public Function DropCanExecute(DropDetail As DropDetail) As Boolean
           ' Drops are accepted regardless of the drop detail.
           Return True
       End Function

#End Region

#End Region

#End Region

#Region " Methods "

#Region "LK Lists"
#End Region

#Region " Get Hooks "

       ''' <summary>
       ''' These notifications make bindings re-read the filtered service-type list and the
       ''' frequency flags after the item has loaded. Base processing follows afterwards.
       ''' </summary>
       Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
           Me.RaisePropertyChanged("ServiceTypeLKFilteredList")
           Me.RaisePropertyChanged("FrequencyNone")
           Me.RaisePropertyChanged("FrequencyDaily")
           Me.RaisePropertyChanged("FrequencyTermly")

           Return Await MyBase.AfterGetItemAsync
       End Function


#End Region


#Region " Insert Hooks "
#End Region

#Region " Update Hooks "

#Region " BeforeUpdateUserCodeAsync "
       Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
           Dim ReplyContext As ServerReplyContext

           ' Translations are synced before the base update runs. If the sync fails, its reply is
           ' returned and the base hook is skipped, so the item is not updated.
           If Me.SyncTranslationsRequired Then
               ReplyContext = Await Me.SyncTranslationsAsync()
               If ReplyContext.Success = False Then Return ReplyContext
           End If

           Return Await MyBase.BeforeUpdateUserCodeAsync()
       End Function

#End Region

#Region " AfterUpdateUserCodeAsync "

       Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

           Dim ReplyContext As ServerReplyContext
           ' Language records are saved only after the item itself has been updated, across every
           ' object state. The reply from this save is what the update pipeline receives, and the
           ' base hook is not called here.
           ReplyContext = Await ProspectusItemLanguageViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
           Return ReplyContext
       End Function

#End Region

#End Region

#Region " 'OKTo' Hooks "

#Region " OKToSaveAsync "
       Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
           Dim oReplyContext As ServerReplyContext

           oReplyContext = New ServerReplyContext

           ' A zero upper bound skips the check. For example, AgeFrom 10 with AgeTo 8 fails, while
           ' AgeFrom 10 with AgeTo 0 passes. Equal bounds also pass.
           If Me.AgeTo > 0 AndAlso Me.AgeFrom > Me.AgeTo Then
               oReplyContext.SetError("Age Range", "The From Age must be less than the To Age", "")
               Return oReplyContext
           End If
           ' The school-year check works the same way. Because each check returns on its first
           ' error, only one error is reported per save attempt.
           If Me.ToSchoolYear > 0 AndAlso Me.FromSchoolYear > Me.ToSchoolYear Then
               oReplyContext.SetError("School Year Range", "The From School Year must be less than the To School Year", "")
               Return oReplyContext
           End If

           Return Await MyBase.OKToSaveAsync
       End Function

#End Region

#End Region


#Region " User Methods "


#Region "ProspectusItemLanguage"

       Public Async Function GetProspectusItemLanguageAsync() As Task(Of ServerReplyContext)
           ' Languages are fetched at most once per item, and later calls return a new, empty
           ' reply context. The two notifications refresh the bindings that depend on the loaded
           ' records.
           If Not LanguageLoaded Then
               Dim ReplyContext = Await Me.ProspectusItemLanguageViewModelCollection.GetLookupByProspectusItemAsync(Me.ProspectusItem, True)
               Me.RaisePropertyChanged("ProspectusItemLanguageViewModel")
               Me.RaisePropertyChanged("AdditionalLanguagesList")
               LanguageLoaded = True
               Return ReplyContext
           End If

           Return New ServerReplyContext
       End Function

       Private Function LKSubjectViewModelFilter(x As LKSubjectViewModel) As Boolean
           ' This returns False for any subject whose ID already appears in the item's filtered
           ' subject list, which hides subjects that are already chosen. For example, with A and B
           ' chosen, entry A is excluded and entry C is kept.
           Return Not Me.ProspectusItemSubjectViewModelCollection.VmFilteredList.Where(Function(e) e.Subject = x.ID).Any

       End Function
#End Region

#End Region

#End Region
   End Class
