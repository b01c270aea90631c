Imports Tortenix.Xperios.ViewModels
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.DataProxy
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Galsania.ViewModels

    ''' <summary>
    ''' View model for one audition applicant. When an ItemModel is loaded, field values come from
    ''' it; otherwise they come from the LKAuditionApplicantViewModel lookup. It also owns the
    ''' applicant's item and time slot collections.
    ''' </summary>
    Public Partial Class AuditionApplicantViewModel
        Inherits PupilActivityViewModel


        ' <ISimpleBaseViewModel>
        '==============================================================================================================================================
        '
        ' ViewModel Property Definitions
        '  - These are just the lookup the UserCode based settings from the base model
        '
        '==============================================================================================================================================


        Public Overrides ReadOnly Property Tags_Visible As Boolean
            Get
                ' Hidden and any unrecognised setting hide the field. VisibleIfNotDefault hides it
                ' only in the simple collection view and only when the value is at its default.
                ' The other _Visible properties follow this pattern.
                Select Case UserCodeCheckVisibility("Tags")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            ' In VB, comparing with "" is also True for Nothing, so unset tags
                            ' count as empty.
                            If Tags = "" Then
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

        Public Overrides ReadOnly Property Tags_ToolTip As String
            Get
                Dim templatetooltip As String = UserDefinedToolTip("Tags")

                ' The "" comparison also catches Nothing, so callers always get String.Empty
                ' rather than Nothing.
                If templatetooltip = "" Then
                    Return String.Empty
                Else
                    Return templatetooltip
                End If
            End Get
        End Property

        Public Overrides Property VATCode As Guid?
            Get
                ' In design mode a fixed value is returned, so the designer never reaches the
                ' model or the lookup.
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If
                ' A loaded ItemModel always wins. If its VATCode is Nothing, Nothing is returned
                ' and the lookup value is not consulted.
                If ItemModel IsNot Nothing Then
                    If ItemModel.VATCode IsNot Nothing Then
                        Return ItemModel.VATCode
                    Else
                        Return Nothing
                    End If
                End If
                If LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Guid?) _
                    ("VATCode")
                End If
                Return Nothing
            End Get
            Set(value As Guid?)
                ' Without a loaded ItemModel the assignment is dropped. Rows backed only by the
                ' lookup view model cannot be edited through this property.
                If ItemModel IsNot Nothing Then
                    Dim OldValue As Guid? = ItemModel.VATCode
                    ' OldValue is read before ChangePropertyValue overwrites the model, so
                    ' PropertyModified receives the value from before the edit.
                    If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                        RaisePropertyChanged("VATCode")
                        RaisePropertyChanged("VATCode_Visible")
                        RaisePropertyChanged("VATCode_VATCodeLK")
                    End If
                    ' These steps run even when ChangePropertyValue reports no change, so
                    ' assigning the same code still marks the model, the row and, when attached,
                    ' the parent collection as modified.
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of Guid?)(NameOf(VATCode), OldValue, True)
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property VATCode_Label As String
            Get
                Dim labeldsc As String = ""
                ' A user-defined label takes precedence. Otherwise the language string for the key
                ' is used, with the second argument as its default text.
                If UserGetLabelDsc("VATCode", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("VATCode", "VATCode")
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides Property VATCode_IsChecked As Boolean
            Get
                Return VATCode IsNot Nothing
            End Get
            Set
                Dim OldValue As Boolean = (VATCode IsNot Nothing)

                ' Unchecking clears VATCode. Checking selects the first available code, or shows a
                ' message and leaves VATCode unset, so IsChecked reads False again afterwards.
                If Value = False Then
                    VATCode = Nothing
                Else
                    If AvailableVATCodeLK.Count = 0 Then
                        BaseViewModel.DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                    Else
                        VATCode_VATCodeLK = AvailableVATCodeLK(0)
                        RaisePropertyChanged("VATCode_VATCodeLK")
                    End If
                End If
                RaisePropertyChanged("VATCode_IsChecked")
                RaisePropertyChanged("VATCode_Visible")
                PropertyModified(Of Boolean)(NameOf(VATCode_IsChecked), OldValue, True)
            End Set
        End Property

        Public Overrides ReadOnly Property VATCode_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            If VATCode Is Nothing Then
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

        Public Overrides ReadOnly Property VATCode_ToolTip As String
            Get
                Dim templatetooltip As String = UserDefinedToolTip("VATCode")

                If templatetooltip = "" Then
                    Return String.Empty
                Else
                    Return templatetooltip
                End If
            End Get
        End Property
        Public ReadOnly Property VATRate_Formatted As String
            Get
                Dim labeldsc As String = ""
                If UserGetFormattedValue("VATRate", labeldsc) = False Then
                    ' Without a user format, the rate is shown unformatted in the current culture,
                    ' for example 17.5 with that culture's decimal separator.
                    labeldsc = String.Format("{0}", VATRate)
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides Property VATRate As Single
            Get

                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VATRate
                End If
                If LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Single) _
                    ("VATRate")
                End If
                ' For a Single, Nothing becomes 0, so a row with neither a model nor a lookup
                ' reports a rate of 0.
                Return Nothing
            End Get
            Set(value As Single)
                If ItemModel IsNot Nothing Then
                    Dim OldValue As Single = ItemModel.VATRate
                    If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                        RaisePropertyChanged("VATRate")
                        RaisePropertyChanged("VATRate_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of Single)(NameOf(VATRate), OldValue, True)
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property VATRate_Label As String
            Get
                Dim labeldsc As String = ""
                If UserGetLabelDsc("VATRate", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("VATRate", "VATRate")
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides ReadOnly Property VATRate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATRate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            ' For a Single, comparing with Nothing means comparing with 0. A rate
                            ' of 0 is hidden in the simple collection view, while a rate of 20 is
                            ' shown.
                            If VATRate = Nothing Then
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

        Public Overrides ReadOnly Property VATRate_ToolTip As String
            Get
                Dim templatetooltip As String = UserDefinedToolTip("VATRate")

                If templatetooltip = "" Then
                    Return String.Empty
                Else
                    Return templatetooltip
                End If
            End Get
        End Property
        Public ReadOnly Property VATValue_Formatted As String
            Get
                Dim labeldsc As String = ""
                If UserGetFormattedValue("VATValue", labeldsc) = False Then
                    ' The currency format uses the current culture's symbol and decimal places.
                    ' For example, 12.5 shows as 12.50 with that culture's currency sign.
                    labeldsc = String.Format("{0:c}", VATValue)
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides Property VATValue As Decimal
            Get

                If Bootstrapper.IsDesignMode Then
                    Return 1
                End If
                If ItemModel IsNot Nothing Then
                    Return ItemModel.VATValue
                End If
                If LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Decimal) _
                    ("VATValue")
                End If
                ' For a Decimal, Nothing becomes 0.
                Return Nothing
            End Get
            Set(value As Decimal)
                If ItemModel IsNot Nothing Then
                    Dim OldValue As Decimal = ItemModel.VATValue
                    If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                        RaisePropertyChanged("VATValue")
                        RaisePropertyChanged("VATValue_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of Decimal)(NameOf(VATValue), OldValue, True)
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property VATValue_Label As String
            Get
                Dim labeldsc As String = ""
                If UserGetLabelDsc("VATValue", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("VATValue", "VATValue")
                End If
                Return labeldsc
            End Get
        End Property

        Public Overrides ReadOnly Property VATValue_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("VATValue")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            ' Nothing here is decimal 0, so a VAT value of 0 counts as the default
                            ' and is hidden in the simple collection view.
                            If VATValue = Nothing Then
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

        Public Overrides ReadOnly Property VATValue_ToolTip As String
            Get
                Dim templatetooltip As String = UserDefinedToolTip("VATValue")

                If templatetooltip = "" Then
                    Return String.Empty
                Else
                    Return templatetooltip
                End If
            End Get
        End Property

        ''' <summary>
        ''' Get or set the collection of Other Items
        ''' </summary>
        ''' <returns></returns>
        Public Property AuditionApplicantItemViewModelCollection As AuditionApplicantItemViewModelCollection

        Public Property CurrentAuditionApplicantItemViewModel As AuditionApplicantItemViewModel
            Get
                Return AuditionApplicantItemViewModelCollection.CurrentListViewModel

            End Get
            Set(value As AuditionApplicantItemViewModel)
                ' The property name is passed as empty, and this property's own change is raised
                ' explicitly instead.
                If ChangePropertyValue(AuditionApplicantItemViewModelCollection.CurrentListViewModel, value, "") Then
                    RaisePropertyChanged("CurrentAuditionApplicantItemViewModel")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Get or set the collection of Other Items
        ''' </summary>
        ''' <returns></returns>
        Public Property AuditionApplicantTimeSlotViewModelCollection As AuditionApplicantTimeSlotViewModelCollection

        Public Property CurrentAuditionApplicantTimeSlotViewModel As AuditionApplicantTimeSlotViewModel
            Get
                Return AuditionApplicantTimeSlotViewModelCollection.CurrentListViewModel

            End Get
            Set(value As AuditionApplicantTimeSlotViewModel)
                If ChangePropertyValue(AuditionApplicantTimeSlotViewModelCollection.CurrentListViewModel, value, "") Then
                    RaisePropertyChanged("CurrentAuditionApplicantTimeSlotViewModel")
                End If
            End Set
        End Property


        Public ReadOnly Property LKAuditionApplicantViewModel As LKAuditionApplicantViewModel
            Get
                ' DirectCast throws InvalidCastException if LKViewModel holds any other type;
                ' Nothing passes through as Nothing.
                Return DirectCast(LKViewModel, LKAuditionApplicantViewModel)
            End Get
        End Property

        Public Sub New(ParentCollection As AuditionApplicantViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, _
      Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)
            MyBase.New()
            ' The parent, model, lookup and attach state are set before the row is added to the
            ' parent's VmList and before the child collections are built from this view model.
            Me.ParentListCollection = ParentCollection
            Me.ItemModelBase = ItemModel
            Me.LKViewModel = LKViewModel
            Me.Attached = Attach
            Me.ComplexViewModel = ComplexViewModel

            ' Only attached rows join the parent collection's list; detached ones stay standalone.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
            Me.ItemTypeDsc = "AuditionApplicants"

            ' Both child collections are created before InitialiseViewModel runs and are never
            ' Nothing once construction finishes, which the Current... properties rely on.
            AuditionApplicantItemViewModelCollection = New AuditionApplicantItemViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me, True)
            AuditionApplicantTimeSlotViewModelCollection = New AuditionApplicantTimeSlotViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me, True)
            InitialiseViewModel()


        End Sub

        Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
            ' This reloads on every call; nothing here skips a load that has already been done.
            Return Await GetItemAsync()
        End Function

        Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
            Dim serverRC As ServerReplyContext

            ' The reply returned is the base load's; the linked tables result is not merged into
            ' it.
            serverRC = Await MyBase.GetItemAsync(IncludeDependantsMask)
            ' Call GetLinkedTablesAsync to load the dependant list items
            Await GetLinkedTablesAsync()
            Return serverRC

        End Function

        Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
            Dim serverRC As ServerReplyContext

            ' The item is loaded by ID first, and the linked tables are loaded after it.
            serverRC = Await MyBase.GetItemAsync(ID, IncludeDependantsMask)

            ' Call GetLinkedTablesAsync to load the dependant list items
            Await GetLinkedTablesAsync()
            Return serverRC
        End Function

        Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
            Dim serverRC As ServerReplyContext

            serverRC = New ServerReplyContext
            serverRC.Success = True

            Return serverRC
        End Function


        ''' <summary>
        ''' Load the Linked flatform tables  into their view model lists
        ''' This function needs to be overriden in the child viewmodels to 
        ''' the specific load requirments of the tables child requirement
        ''' </summary>
        ''' <returns>ServerReplyConext</returns>
        Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

            Return ServerReplyContext.ReplyReturn(True)

        End Function


        Public Function AddAuditionApplicantItem() As AuditionApplicantItemViewModel
            Dim auditionapplicantitemmodel As AuditionApplicantItemModel

            ' ItemModel must be loaded. The new item model is added to it first, and the view
            ' model built for it attaches itself to the item collection.
            auditionapplicantitemmodel = ItemModel.AddAuditionApplicantItem
            Dim auditionapplicantitemviewmodel = New AuditionApplicantItemViewModel(Me.AuditionApplicantItemViewModelCollection, True, auditionapplicantitemmodel,, True)
            Modified = True
            ' The refresh makes the new item the current record, so
            ' CurrentAuditionApplicantItemViewModel returns it afterwards.
            AuditionApplicantItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentRecord)
            Return auditionapplicantitemviewmodel

        End Function


        Public Function AddAuditionApplicantTimeSlot() As AuditionApplicantTimeSlotViewModel
            Dim auditionapplicantitemmodel As AuditionApplicantTimeSlotModel

            ' As with items, the time slot model is added to ItemModel before its attached view
            ' model is created.
            auditionapplicantitemmodel = ItemModel.AddAuditionApplicantTimeSlot
            Dim auditionapplicantitemviewmodel = New AuditionApplicantTimeSlotViewModel(Me.AuditionApplicantTimeSlotViewModelCollection, True, auditionapplicantitemmodel,, True)
            Modified = True
            ' The refresh makes the new time slot the current record.
            AuditionApplicantTimeSlotViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentRecord)
            Return auditionapplicantitemviewmodel

        End Function


        ''' <summary>
        ''' Save the All the modifided records of all the models 
        ''' </summary>
        ''' <returns>ServerReplyContext</returns>
        ''' <remarks>This routine calls the common save rutine that saves the current 
        ''' view model record along with all the pupil item collections in 
        ''' dependant view models.
        ''' Override this routine to do additional things 
        ''' - for example, resaving the primary table to get updated finance record 
        ''' fields that can only be update from inside the store proedure after all associated 
        ''' child records have been saved and the finance calculation has been done.
        ''' </remarks>
        Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
            ' The reply from the common save is returned unchanged.
            Dim serverRC As ServerReplyContext = Await BaseSaveDataAsync()


            Return serverRC
        End Function

        ''' <summary>
        '''Update the LK Record with the changes of Lookup record from the server
        ''' </summary>
        ''' <param name="AuditionApplicantProxy">the model proxy</param>
        ''' <remarks>Developer Note:
        ''' This function is implemeted in LK viewmodel it self as the function is 
        ''' not depandant on viewmodel type</remarks>
        Public Async Function UpdateLKDataAsync(AuditionApplicantProxy As AuditionApplicantProxy) As Task
        End Function
        ''' <summary>
        '''Initialise the Lookup ViewModel with the specified LK Viewmodel
        ''' </summary>
        ''' <remarks>Developer Note:
        ''' This function is implemeted as part of code geenrator as options needs to be defined here 
        ''' to specify the type to be used
        ''' </remarks>
        Protected Overrides Sub InitLookupViewModel()
            ' The lookup starts with an empty LKAuditionApplicantModel, so lookup reads have a
            ' model object to work against before any data is loaded.
            Dim lkauditionapplicantollection = New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = New LKAuditionApplicantModel}
            LKViewModel = lkauditionapplicantollection
        End Sub


        ''' <summary>
        ''' Loads the lookup list for the view model - to be overriden in child must call the base class function to assign 
        ''' the main listpview model object
        ''' </summary>
        Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
            ' The base class must run so that the main list lookup is assigned.
            Return Await MyBase.LoadLookupsAsync
        End Function

        Private m_Audition_AuditionLK As LKAuditionViewModel

        Public Property Audition_AuditionLK As LKAuditionViewModel
            Get
                ' The first match requires the owning view model to be exactly AuditionViewModel;
                ' GetType Is does not match a subclass, so a derived audition screen falls through
                ' to the lookup lists below.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AuditionViewModel) Then
                    Return DirectCast(ParentCollection.ParentUpdateableViewModel, AuditionViewModel).LKAuditionViewModel

                End If
                ' With a parent collection, only the collection's AuditionLK list is searched; the
                ' view model's own AuditionLK is used only when there is no parent collection.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.AuditionLK Is Nothing Then
                    Return Nothing
                End If
                If ParentCollection Is Nothing AndAlso AuditionLK Is Nothing Then
                    Return Nothing
                End If
                ' The cached lookup is searched again only when it is empty or its ID no longer
                ' equals Audition, so changing Audition makes the next read search the list again.
                If m_Audition_AuditionLK Is Nothing OrElse m_Audition_AuditionLK.ID <> Audition Then
                    If ParentCollection IsNot Nothing Then
                        For Each lkitem As LKAuditionViewModel In ParentCollection.AuditionLK
                            If lkitem.ID = Audition Then
                                m_Audition_AuditionLK = lkitem
                                Exit For
                            End If
                        Next
                    Else
                        For Each lkitem As LKAuditionViewModel In AuditionLK
                            If lkitem.ID = Audition Then
                                m_Audition_AuditionLK = lkitem
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_Audition_AuditionLK


            End Get
            Set(value As LKAuditionViewModel)
                ' Assigning Nothing clears the cached lookup but leaves Audition unchanged.
                m_Audition_AuditionLK = value
                If m_Audition_AuditionLK IsNot Nothing Then
                    ' Dirty flags are set only when the ID actually changes. An attached row marks
                    ' its parent collection; a detached row marks itself, never both.
                    If Audition <> m_Audition_AuditionLK.ID Then
                        Audition = m_Audition_AuditionLK.ID
                        If Attached = True Then
                            ParentCollection.Modified = True
                        Else
                            Modified = True
                        End If
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property Audition_DisplayName As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(DisplayName)"
                End If
                ' Returns Nothing when no audition lookup is found.
                Return Audition_AuditionLK?.DisplayName

            End Get
        End Property

        <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
        Public ReadOnly Property Audition_AuditionDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(AuditionDsc Value)"
                End If
                Return Audition_AuditionLK?.AuditionDsc

            End Get
        End Property

        Public ReadOnly Property Audition_AuditionDsc_Label As String
            Get
                Dim labeldsc As String = ""
                If UserGetLabelDsc("Audition_AuditionDsc", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("AuditionDsc", "Audition")
                End If
                Return labeldsc
            End Get
        End Property

        Public ReadOnly Property Audition_AuditionDsc_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            ' The "" comparison treats a missing lookup, where the description is
                            ' Nothing, as empty.
                            If Audition_AuditionDsc = "" Then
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

        <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
        Public ReadOnly Property Audition_AuditionCode As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(AuditionCode Value)"
                End If
                Return Audition_AuditionLK?.AuditionCode

            End Get
        End Property

        Public ReadOnly Property Audition_AuditionCode_Label As String
            Get
                Dim labeldsc As String = ""
                If UserGetLabelDsc("Audition_AuditionCode", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("AuditionCode", "Audition Code")
                End If
                Return labeldsc
            End Get
        End Property

        Public ReadOnly Property Audition_AuditionCode_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            If Audition_AuditionCode = "" Then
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

        <VSEditor("tblAudition", "ServiceType")>
        Public ReadOnly Property Audition_ServiceType As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If
                ' Guid is not nullable, so the missing lookup is checked explicitly rather than
                ' with ?.; in that case the Guid default is returned.
                If Audition_AuditionLK Is Nothing Then
                    Return Nothing
                End If

                Return Audition_AuditionLK.ServiceType

            End Get
        End Property

        Public ReadOnly Property Audition_ServiceType_Label As String
            Get
                Dim labeldsc As String = ""
                If UserGetLabelDsc("Audition_ServiceType", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("ServiceType", "Service Type")
                End If
                Return labeldsc
            End Get
        End Property

        Public ReadOnly Property Audition_ServiceType_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("Audition_ServiceType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                        Return False

                    Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                        Return True

                    Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfNotDefault
                        ' Unlike the other fields, VisibleIfNotDefault never hides the service
                        ' type, in either view mode.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.SimpleCollectionView Then
                            Return True

                        Else
                            Return True
                        End If


                    Case Else
                        Return False
                End Select
            End Get
        End Property

        <VSEditor("tblAudition", "StartDate")>
        Public ReadOnly Property Audition_StartDate As Date
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                End If
                Return Audition_AuditionLK?.StartDate

            End Get
        End Property

        Public ReadOnly Property Audition_StartDate_Formatted As String
            Get
                Dim labeldsc As String = ""
                If UserGetFormattedValue("Audition_StartDate", labeldsc) = False Then
                    ' The month abbreviation comes from the UI culture, not the formatting
                    ' culture. The output is a two-digit day, the abbreviated month name and a
                    ' two-digit year, joined by hyphens.
                    labeldsc = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_StartDate)
                End If
                Return labeldsc
            End Get
        End Property

        Public ReadOnly Property Audition_StartDate_Label As String
            Get
                Dim labeldsc As String = ""
                If UserGetLabelDsc("Audition_StartDate", labeldsc) = False Then
                    labeldsc = GalsaniaLanguage.GetLanguageString("StartDate", "Start Date")
                End If
                Return labeldsc
            End Get
        End Property

        Public Property m_AuditionDetails_Expanded As Boolean = False

        Public AuditionItemsLoaded As Boolean = False

    End Class

End Namespace
