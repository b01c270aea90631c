' Presents one audition applicant record to the UI: it links the record to its parent collection,
' owns two child collections (applicant items and time slots) and exposes their current entries,
' loads and saves the record, and shows read-only fields of the linked audition. Construction sets
' the parent links and can register the instance in the parent collection's list. It builds both
' child collections and only then calls InitialiseViewModel. Saving goes through the model's
' modified children one at a time and sums them up in one ServerReplyContext. Each audition field
' has a value property plus Label, Visible and sometimes Formatted properties. Each of these first
' asks a user hook (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and uses
' built-in behaviour only when the hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel
    Private m_AuditionDetails_Expanded As Boolean = False
    Private AuditionItemsLoaded As Boolean = False
    ''' <summary>
    ''' Reads and writes go straight to
    ''' AuditionApplicantItemViewModelCollection.CurrentListViewModel, so the collection built in
    ''' the constructor must exist before this property is used. The setter raises PropertyChanged
    ''' under this name only when ChangePropertyValue returns True.
    ''' </summary>
    Public Property CurrentAuditionApplicantItemViewModel() As AuditionApplicantItemViewModel
        Get
            Return AuditionApplicantItemViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionApplicantItemViewModel)
            If ChangePropertyValue(Of AuditionApplicantItemViewModel)(AuditionApplicantItemViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentAuditionApplicantItemViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Built in the constructor with this instance as its parent. New entries are added to it by
    ''' AddAuditionApplicantTimeSlot.
    ''' </summary>
    Public Property AuditionApplicantTimeSlotViewModelCollection As AuditionApplicantTimeSlotViewModelCollection
    ''' <summary>
    ''' Follows the same pattern as CurrentAuditionApplicantItemViewModel, but it is backed by the
    ''' time-slot collection's CurrentListViewModel, which AddAuditionApplicantTimeSlot moves with a
    ''' LastRecord refresh.
    ''' </summary>
    Public Property CurrentAuditionApplicantTimeSlotViewModel() As AuditionApplicantTimeSlotViewModel
        Get
            Return AuditionApplicantTimeSlotViewModelCollection.CurrentListViewModel
        End Get
        Set(value As AuditionApplicantTimeSlotViewModel)
            If ChangePropertyValue(Of AuditionApplicantTimeSlotViewModel)(AuditionApplicantTimeSlotViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentAuditionApplicantTimeSlotViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns LKViewModel as the concrete lookup type. InitLookupViewModel is where an
    ''' LKAuditionApplicantViewModel is created and stored in LKViewModel.
    ''' </summary>
    Public ReadOnly Property LKAuditionApplicantViewModel As LKAuditionApplicantViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' The parent links, item model, optional lookup view model, attach flag and complex flag are
    ''' all stored before the child collections are built and before InitialiseViewModel runs, so
    ''' those later steps can read them.
    ''' </summary>
    Public Sub New(ParentCollection As AuditionApplicantViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ParentListCollection = ParentCollection
        ' The null-conditional means a Nothing collection leaves ParentViewModel as Nothing
        ' instead of throwing at this point.
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' When Attach is True the instance adds itself to the parent collection's VmList.
        ' AddAuditionApplicantTimeSlot relies on this by passing True when it creates a time-slot
        ' view model.
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "AuditionApplicants"
        ' Both child collections are created here, before InitialiseViewModel, and the Current...
        ' properties dereference them. Any use of those properties during initialisation would
        ' find Nothing if these lines ran after the call.
        AuditionApplicantItemViewModelCollection = New AuditionApplicantItemViewModelCollection(RootViewModel, Me, True)
        AuditionApplicantTimeSlotViewModelCollection = New AuditionApplicantTimeSlotViewModelCollection(RootViewModel, Me, True)
        Me.InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Loads the record through RunLoadSingleItemAsync and then pushes False into
    ''' IsLoadingDataSubject, so subscribers see loading end whether or not a reply came back. A
    ''' Nothing reply is returned as Nothing.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext
        ServerReplyContext = Await RunLoadSingleItemAsync()
        IsLoadingDataSubject.OnNext(False)
        If ServerReplyContext IsNot Nothing Then
            Return ServerReplyContext
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Works like the parameterless overload but loads the record with the given ID.
    ''' IsLoadingDataSubject gets False after the await in the same way.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim ServerReplyContext As ServerReplyContext
        ServerReplyContext = Await RunLoadSingleItemAsync(ID)
        IsLoadingDataSubject.OnNext(False)
        If ServerReplyContext IsNot Nothing Then
            Return ServerReplyContext
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The item model creates the new time-slot model. A view model then wraps it and, because
    ''' Attach is True, adds itself to AuditionApplicantTimeSlotViewModelCollection. The record is
    ''' marked Modified and the list is refreshed with LastRecord selected. The new view model is
    ''' returned to the caller.
    ''' </summary>
    Public Function AddAuditionApplicantTimeSlot() As AuditionApplicantTimeSlotViewModel
        Dim ListItemModel As AuditionApplicantTimeSlotModel
        ListItemModel = ItemModel.AddAuditionApplicantTimeSlot
        Dim VM As AuditionApplicantTimeSlotViewModel
        VM = New AuditionApplicantTimeSlotViewModel(AuditionApplicantTimeSlotViewModelCollection, True, ListItemModel, Nothing, False)
        Modified = True
        AuditionApplicantTimeSlotViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.LastRecord)
        Return VM
    End Function
    ''' <summary>
    ''' Saves only the children the model reports as modified. No other data is sent by this method.
    ''' The result is one summary reply for all of them.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' SaveDataInProgress stays True for the whole loop so other code can see that a save is
        ' running.
        SaveDataInProgress = True

        Dim ServerReply As ServerReplyContext
        Dim ModifiedChildModels As ObjectCollection(Of IBaseModel) = Model.GetModifiedChildren
        Dim ChildModError As Boolean = False
        ' Children are saved in collection order, and each save is awaited before the next starts.
        ' A failed child does not stop the loop, so later children are still tried.
        For Each Child As IBaseModel In ModifiedChildModels
            Dim ChildServerReply As ServerReplyContext
            ChildServerReply = Await Child.SaveDataAsync()
            ' A missing reply counts as a failure, the same as a reply whose RecordReply status is
            ' Error. OrElse keeps the status check from running on Nothing.
            If ChildServerReply Is Nothing OrElse ChildServerReply.RecordReply.ReplyStatus = ServerReplyContext.ServerReplyStatusEnum.Error Then
                ChildModError = True
                SaveDataInProgress = False
            End If
        Next
        ' Change notifications fire only when at least one child was tried, failures included.
        ' Views then re-read IsModified, and DataModifiedSubject gets a CheckModelChanged request.
        If ModifiedChildModels.Count > 0 Then
            RaisePropertyChanged("IsModified")
            DataModifiedSubject.OnNext(TortenixCoreEnums.ViewModelDataChangedEnum.CheckModelChanged)
        End If
        ' The count chooses the message. Exactly one child gives the fixed single-record text. Any
        ' other count, including zero, is written into the text with "Saved" as a second argument.
        ' For example, 3 modified children give "Saved 3 Audition records.".
        If ModifiedChildModels.Count = 1 Then
            ServerReply = ServerReplyContext.CreateSingleServerReplyContext("Saved 1 Audition records.")
            ' ReferenceDependantChildItems is set to True in both branches, so the reply always
            ' has it set.
            ServerReply.ReferenceDependantChildItems = True
        Else
            ServerReply = ServerReplyContext.CreateSingleServerReplyContext($"Saved {ModifiedChildModels.Count} Audition records.", "Saved")
            ServerReply.ReferenceDependantChildItems = True
        End If
        If ChildModError Then
            SaveDataInProgress = False
        End If
        ' SaveDataInProgress ends False on every path that reaches here, whatever ChildModError
        ' holds.
        SaveDataInProgress = False
        Return ServerReply
    End Function
    ''' <summary>
    ''' Passes the proxy straight to LKViewModel.UpdateViewModelData. Nothing is awaited, so the
    ''' work runs synchronously and the task is already complete when the call returns.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AuditionApplicantProxy As AuditionApplicantProxy) As Task
        LKViewModel.UpdateViewModelData(AuditionApplicantProxy)
    End Function

    ''' <summary>
    ''' Builds a new pair of lookup model and lookup view model, puts the model into the view model,
    ''' and replaces LKViewModel. LKAuditionApplicantViewModel then returns this new view model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim NewLKModel As LKAuditionApplicantModel
        NewLKModel = New LKAuditionApplicantModel
        Dim NewLKViewModel As LKAuditionApplicantViewModel
        NewLKViewModel = New LKAuditionApplicantViewModel
        NewLKViewModel.LKAuditionApplicantModel = NewLKModel
        Me.LKViewModel = NewLKViewModel
    End Sub

#Region "DataModel Properties - Begin"
    ''' <summary>
    ''' A read-only view of the linked audition's description, tied by the attribute to the
    ''' tblAudition column with a 100-character limit. In design mode a placeholder text is
    ''' returned. Otherwise a Nothing Audition_AuditionLK gives Nothing through the
    ''' null-conditional.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property Audition_AuditionDsc() As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AuditionDsc Value)", Audition_AuditionLK?.AuditionDsc)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'AuditionDsc'.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionDsc_Label() As String
        Get
            ' The label hook is asked first. When UserGetLabelDsc returns True, the text left in
            ' TempDsc is used as it is. Otherwise the language table is asked for key
            ' "AuditionDsc" with "Audition" as the default text.
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_AuditionDsc", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionDsc_Visible() As Boolean
        Get
            ' This visibility rule is shared by most fields here. Hide and Show from
            ' UserCodeCheckVisibility decide the result at once. With Notspecified the field is
            ' hidden only in ReadOnly view mode when it has no value. Any other enum value hides
            ' it.
            Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VB string comparison treats Nothing as equal to "", so in read-only mode
                        ' the field is hidden when the description is empty and also when the
                        ' lookup is missing.
                        If Me.Audition_AuditionDsc = "" Then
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
    ''' <summary>
    ''' Same projection as Audition_AuditionDsc, for the code column, which has a 30-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)>
    Public ReadOnly Property Audition_AuditionCode() As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(AuditionCode Value)", Audition_AuditionLK?.AuditionCode)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'AuditionCode'.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionCode_Label() As String
        Get
            Dim TempDsc As String = ""
            ' Falls back to key "AuditionCode" with default text "Audition Code" when the label
            ' hook returns False.
            If UserGetLabelDsc("Audition_AuditionCode", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AuditionCode", "Audition Code")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionCode_Visible() As Boolean
        Get
            ' Uses the same rule as Audition_AuditionDsc_Visible, with the code as the value
            ' tested for emptiness in read-only mode.
            Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.Audition_AuditionCode = "" Then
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
    ''' <summary>
    ''' A Guid column. In design mode a fixed placeholder Guid, parsed from a literal, is returned
    ''' instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property Audition_ServiceType() As Guid
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Audition_AuditionLK?.ServiceType)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'ServiceType'.
    ''' </summary>
    Public ReadOnly Property Audition_ServiceType_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_ServiceType", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ServiceType_Visible() As Boolean
        Get
            ' Unlike the text fields, Notspecified shows this field in every view mode, ReadOnly
            ' included. The inner Select Case on ViewMode does not change the result, so True is
            ' returned.
            Select Case UserCodeCheckVisibility("Audition_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateNewData
                        End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Date read from the linked audition. In design mode a fixed placeholder date is returned
    ''' instead.
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")>
    Public ReadOnly Property Audition_StartDate() As Date
        Get
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Audition_AuditionLK?.StartDate)
        End Get
    End Property
    Public ReadOnly Property Audition_StartDate_Formatted() As String
        Get
            Dim TempDsc As String = ""
            ' The formatting hook is asked first. Otherwise the value is written as a two-digit
            ' day, the month name abbreviated in the current UI culture, and a two-digit year,
            ' joined by hyphens. Month names therefore follow the UI language.
            If UserGetFormattedValue("Audition_StartDate", TempDsc) = False Then
                Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Audition_StartDate)
            Else
                Return TempDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'StartDate'.
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_StartDate", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Comparing a Date with Nothing compares it with the default Date value,
                        ' so in read-only mode an unset start date hides the field.
                        If Me.Audition_StartDate = Nothing Then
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
    ''' <summary>
    ''' The end date follows the start date in its design-mode value, formatting and visibility
    ''' rule.
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")>
    Public ReadOnly Property Audition_EndDate() As Date
        Get
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Audition_AuditionLK?.EndDate)
        End Get
    End Property
    Public ReadOnly Property Audition_EndDate_Formatted() As String
        Get
            Dim TempDsc As String = ""
            ' Uses the same hook-first dd-MMM-yy formatting in the current UI culture as
            ' Audition_StartDate_Formatted.
            If UserGetFormattedValue("Audition_EndDate", TempDsc) = False Then
                Return String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
            Else
                Return TempDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'EndDate'.
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_EndDate", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' As with the start date, a default Date value counts as empty and hides
                        ' the field in read-only mode.
                        If Me.Audition_EndDate = Nothing Then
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
    ''' <summary>
    ''' A Guid column handled like Audition_ServiceType, with the same placeholder Guid in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property Audition_AcademicYear() As Guid
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Audition_AuditionLK?.AcademicYear)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'AcademicYear'.
    ''' </summary>
    Public ReadOnly Property Audition_AcademicYear_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_AcademicYear", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AcademicYear_Visible() As Boolean
        Get
            ' As with ServiceType, Notspecified shows the field in every view mode.
            Select Case UserCodeCheckVisibility("Audition_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateNewData
                        End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Long free text of up to 10000 characters, taken from the linked audition, with a placeholder
    ''' text in design mode.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_FullDsc() As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(FullDsc Value)", Audition_AuditionLK?.FullDsc)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'FullDsc'.
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_FullDsc", TempDsc) = False Then
                ' The default label text here is "Full", while the language key stays "FullDsc".
                Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty or missing full description hides the field only in read-only
                        ' mode.
                        If Me.Audition_FullDsc = "" Then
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
    ''' <summary>
    ''' Free text of up to 10000 characters, with the same design-mode, label and visibility pattern
    ''' as the other text fields.
    ''' </summary>
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public ReadOnly Property Audition_Audience() As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Audience Value)", Audition_AuditionLK?.Audience)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'Audience'.
    ''' </summary>
    Public ReadOnly Property Audition_Audience_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_Audience", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Audience", "Audience")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty or missing audience text hides the field in read-only mode.
                        ' Other modes always show it.
                        If Me.Audition_Audience = "" Then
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
    ''' <summary>
    ''' A nullable Guid, so Nothing is a valid value here as well as the result for a missing
    ''' lookup. In design mode the placeholder Guid is returned.
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")>
    Public ReadOnly Property Audition_ActivitySection() As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Audition_AuditionLK?.ActivitySection)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'ActivitySection'.
    ''' </summary>
    Public ReadOnly Property Audition_ActivitySection_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_ActivitySection", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' For this nullable field, Is Nothing is the emptiness test. An unset
                        ' section, or a missing lookup seen through the null-conditional, hides
                        ' the field in read-only mode.
                        If Me.Audition_ActivitySection Is Nothing Then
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
    ''' <summary>
    ''' A nullable Guid handled like Audition_ActivitySection, including the Is Nothing test in its
    ''' visibility rule.
    ''' </summary>
    <VSEditor("tblAudition", "ActivityLevel")>
    Public ReadOnly Property Audition_ActivityLevel() As Guid?
        Get
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), Audition_AuditionLK?.ActivityLevel)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'ActivityLevel'.
    ''' </summary>
    Public ReadOnly Property Audition_ActivityLevel_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_ActivityLevel", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An unset level hides the field only in read-only mode.
                        If Me.Audition_ActivityLevel Is Nothing Then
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
    ''' <summary>
    ''' Free text of up to 10000 characters. In read-only mode it is hidden when empty or missing.
    ''' </summary>
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property Audition_MinimumRequirements() As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(MinimumRequirements Value)", Audition_AuditionLK?.MinimumRequirements)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'MinimumRequirements'.
    ''' </summary>
    Public ReadOnly Property Audition_MinimumRequirements_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_MinimumRequirements", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_MinimumRequirements_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VB treats Nothing as equal to "" here, so a missing lookup hides the
                        ' field the same way as an empty value.
                        If Me.Audition_MinimumRequirements = "" Then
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
    ''' <summary>
    ''' Free text of up to 10000 characters, with the same label and visibility pattern as
    ''' Audition_MinimumRequirements.
    ''' </summary>
    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Audition_Instructions() As String
        Get
            Return If(Bootstrapper.IsDesignMode, "(Instructions Value)", Audition_AuditionLK?.Instructions)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'Instructions'.
    ''' </summary>
    Public ReadOnly Property Audition_Instructions_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_Instructions", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Empty or missing instructions hide the field in read-only mode.
                        If Me.Audition_Instructions = "" Then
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
    ''' <summary>
    ''' A Byte column. In design mode it returns 1 instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")>
    Public ReadOnly Property Audition_AgeFrom() As Byte
        Get
            Return If(Bootstrapper.IsDesignMode, 1, Audition_AuditionLK?.AgeFrom)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'AgeFrom'.
    ''' </summary>
    Public ReadOnly Property Audition_AgeFrom_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_AgeFrom", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AgeFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With Notspecified the lower age is shown in every view mode, because this
                    ' Select Case does not affect the result.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateNewData
                        End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Byte column mirroring Audition_AgeFrom, with 1 in design mode.
    ''' </summary>
    <VSEditor("tblAudition", "AgeTo")>
    Public ReadOnly Property Audition_AgeTo() As Byte
        Get
            Return If(Bootstrapper.IsDesignMode, 1, Audition_AuditionLK?.AgeTo)
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'AgeTo'.
    ''' </summary>
    Public ReadOnly Property Audition_AgeTo_Label() As String
        Get
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_AgeTo", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            Else
                Return TempDsc
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with AgeFrom, Notspecified shows the upper age in every view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CreateNewData
                        End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Decimal column. In design mode it returns 1 instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblAudition", "Cost")>
    Public ReadOnly Property Audition_Cost() As Decimal
        Get
            Return If(Bootstrapper.IsDesignMode, 1, Audition_AuditionLK?.Cost)
        End Get
    End Property
    Public ReadOnly Property Audition_Cost_Formatted() As String
        Get
            Dim TempDsc As String = ""
            If UserGetFormattedValue("Audition_Cost", TempDsc) = False Then
                ' "{0:c}" with no format provider uses the current culture, not the UI culture
                ' used for the dates. For example, 12.5 under en-US gives "$12.50".
                Return String.Format("{0:c}", Audition_Cost)
            Else
                Return TempDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets the translated label (if any) for the column 'Cost'.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Label() As String
        Get
            ' Cost has a Label and a Formatted property. Its label falls back to key "Cost" with
            ' default text "Cost".
            Dim TempDsc As String = ""
            If UserGetLabelDsc("Audition_Cost", TempDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return TempDsc
            End If
        End Get
    End Property
#End Region
End Class
