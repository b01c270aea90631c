' Presents one credit reason record for editing: its key and description, each with label,
' visibility and tooltip properties, plus display name and abbreviation. Getters return fixed
' placeholders in design mode, otherwise read the loaded ItemModel, and fall back to the lookup
' view model when no full record is loaded. GetItemAsync must supply ItemModel before the setters
' have any effect, because both setters do nothing without one. SaveDataAsync wraps the proxy
' update in user-code hooks, then UpdateLKDataAsync sends a sync copy to the proxy and adds,
' refreshes or removes the matching entry in the console's lookup collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Client.XperiosClientFunctions

''' <summary>
''' Inherits the record card base typed to CreditReasonModel, which supplies ItemModel, LKViewModel,
''' ViewMode and the user-code hooks called here.
''' </summary>
Public Class CreditReasonViewModel
    Inherits RecordCardBaseViewModel(Of CreditReasonModel)

#Region "Properties"

    <VSEditor("tblCreditReason", "CreditReason")>
    Public Property CreditReason As Guid
        Get

            ' Sources are tried in a fixed order: design mode, then the loaded record, then the
            ' lookup's "ID" column, else Nothing.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CreditReason
            ElseIf Me.LKCreditReasonViewModel IsNot Nothing Then
                Return Me.LKCreditReasonViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal Value As Guid)

            ' Writes are dropped when no record is loaded, so the lookup fallback in the getter is
            ' read-only.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.CreditReason
                ' RaisePropertyChanged fires only when ChangePropertyValue returns True, but
                ' PropertyModified below runs either way with the value held before the call.
                If ChangePropertyValue(Me.ItemModel.CreditReason, Value, "CreditReason") Then
                    RaisePropertyChanged("CreditReason")
                End If
                'Fire the modified event
                PropertyModified("CreditReason", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CreditReason_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label supplied by user code wins; otherwise the language string keyed
            ' "CreditReason" is used, with "Credit Reason" as its default text.
            If UserGetLabelDsc("CreditReason", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString("CreditReason", "Credit Reason")

        End Get
    End Property
    Public ReadOnly Property CreditReason_Visible As Boolean
        Get
            ' Explicit Hide or Show from user code decides; Notspecified gives True in every view
            ' mode, since both inner branches return True; any other enum value hides the field.
            Select Case UserCodeCheckVisibility("CreditReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.Edit, ViewMode.View
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CreditReason_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CreditReason")
            ' An empty user-defined tooltip falls back to the translated text, so user code cannot
            ' force a blank tooltip.
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CreditReason_ToolTip", "Enter Credit Reason")
            Return ToolTip

        End Get
    End Property

    <VSEditor("tblCreditReason", "CreditReasonDsc", MaxLength:=100)>
    Public Property CreditReasonDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(CreditReasonDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CreditReasonDsc
            ElseIf Me.LKCreditReasonViewModel IsNot Nothing Then
                Return Me.LKCreditReasonViewModel.GetValue(Of String)("CreditReasonDsc")
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal Value As String)
            ' A Nothing value is ignored, so the description cannot be cleared to Nothing through
            ' this setter; an empty string is still applied.
            If Not Value Is Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim OldValue As String = Me.ItemModel.CreditReasonDsc
                    If ChangePropertyValue(Me.ItemModel.CreditReasonDsc, Value, "CreditReasonDsc") Then
                        RaisePropertyChanged("CreditReasonDsc")
                    End If
                    'Fire the modified event
                    PropertyModified("CreditReasonDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CreditReasonDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CreditReasonDsc", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString("CreditReasonDsc", "Credit Reason")

        End Get
    End Property
    Public ReadOnly Property CreditReasonDsc_Visible As Boolean
        Get
            ' Same rules as CreditReason_Visible, except that in View mode an empty description
            ' hides the field.
            Select Case UserCodeCheckVisibility("CreditReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewMode.View

                            ' VB string comparison treats Nothing as equal to "", so an unloaded
                            ' description also hides here. Example: Notspecified in View with ""
                            ' gives False; the same in Edit gives True.
                            If CreditReasonDsc = "" Then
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

    Public ReadOnly Property CreditReasonDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CreditReasonDsc")
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("CreditReasonDsc_ToolTip", "Enter Credit Reason")
            Return ToolTip

        End Get
    End Property

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                ' An abbreviation from GetAbbrv wins; if it is empty, it is derived from
                ' DisplayName when no lookup exists, or taken from the lookup's own AbbrvDsc.
                Dim Abbrv As String = GetAbbrv()
                If Abbrv = "" Then
                    If LKViewModel Is Nothing Then
                        Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        Abbrv = LKViewModel.AbbrvDsc
                    End If
                End If
                Return Abbrv
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A name from GetDisplayName wins. Otherwise, when a lookup view model exists, its
            ' DisplayName is used even if a full record is loaded.
            Dim LablDsp As String = GetDisplayName()
            If LablDsp = "" Then
                If LKViewModel Is Nothing Then
                    LablDsp = If(CreditReasonDsc Is Nothing, "", CreditReasonDsc)

                    ' A new, unsaved record with an empty description shows "Adding New Record"
                    ' instead of a blank name.
                    If LablDsp = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then LablDsp = "Adding New Record"
                Else
                    LablDsp = LKViewModel.DisplayName
                End If
            End If

            Return LablDsp
        End Get

    End Property

    ''' <summary>
    ''' Exposes the base LKViewModel as the credit reason lookup type; the getters above use it as
    ''' their fallback source.
    ''' </summary>
    Public ReadOnly Property LKCreditReasonViewModel As LKCreditReasonViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region

#Region "Parent View Model"

    Private Property ParentExtractViewModel As CreditReasonViewModel
#End Region

#Region "Constructors"
    ''' <summary>
    ''' This should only be used in the Collection CreditReasonViewModels can manage the root, parent and extract view models.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Creates a view model for a table CreditReason. If ComplexViewModel = True then 
    ''' this view model will contain all its dependant view models 
    ''' that represent the Foreign Keys from other table CreditReason.
    ''' </summary>
    ''' <param name="ComplexViewModel"></param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        ' Root, parent and complex flag are set before InitialiseViewModel, which runs last so it
        ' sees them.
        MyBase.New()
        MyBase.SetRootViewModel(RootViewModel)
        MyBase.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

#End Region

#Region "MSC Data Access"

    ''' <summary>
    ''' No lookup values need setting for this record, so success is reported directly.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub
    ''' <summary>
    ''' Goes through the CreditReason setter, so it has effect only once ItemModel is loaded, and it
    ''' fires the change and modified events.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.CreditReason = ID
    End Sub

    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync says no reload is needed, nothing is fetched and a new
        ' ServerReplyContext is returned.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' LoadLookupsAsync here only sets the flag and returns True, so LookupsLoaded is True
        ' after this line.
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()
        ' A new proxy is created for each fetch, and the BeforeGetItem hook runs just before it.
        Dim mresponse As ServerModelReplyContext(Of CreditReasonModel) = Await New CreditReasonProxy(UseMaster, False).GetCreditReasonModelAsync(ID)

        'Note if no data is returned for an ID then There is no Success and a message is returned
        If mresponse.Success Then
            ' A successful reply with no model is turned into a failure whose error names the
            ' missing ID; ItemModel keeps its previous value.
            If mresponse.Model Is Nothing Then
                mresponse.ResultInformation = "" 'Placeholder, Could add some translated text
                mresponse.Success = False
                mresponse.ErrorContext = New ErrorContext($"CreditReason with ID {Me.ID} not found", "", "")
                Return mresponse.ToServerReplyContext
            End If
            ' The model is set before linked tables and the after-get hook run. Modified is
            ' cleared last, so loading does not count as a user edit.
            ItemModel = mresponse.Model
            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            Modified = False
        End If

        Return mresponse.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Once a lookup view model exists it is not fetched again; a new, empty reply is returned.
        If LKViewModel IsNot Nothing Then Return New ServerReplyContext
        Using DataProxy As New CreditReasonProxy(UseMaster, False)
            ' The proxy is disposed by the Using block, and the reply is returned whether it
            ' succeeded or not.
            Dim mresponse As ServerLKModelReplyContext(Of LKCreditReasonModel) = Await DataProxy.CreditReasonLookupItemAsync(ID)
            If mresponse.Success Then
                LKViewModel = New LKCreditReasonViewModel With {.LKCreditReasonModel = mresponse.Model}
                Await LoadLookupsAsync()

            End If

            Return mresponse
        End Using
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This record has no linked tables, so an already completed empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The whole save is skipped when the pre-update hook fails, and that hook's reply is
        ' returned.
        Dim mresponse As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If mresponse.Success = True Then

            Dim DataProxy As New CreditReasonProxy(UseMaster, False)
            ' Unchanged records skip the server update but still reach
            ' AfterUpdateProcessUserCodeAsync below.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                mresponse = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is raised before the proxy call and UpdateProgress after it, so
                ' progress can be shown against stages.
                UpdateStages += 1
                mresponse = Await DataProxy.UpdateCreditReasonModelAsync(ItemModel)
                UpdateProgress += 1
                If mresponse.Success Then
                    mresponse = Await AfterUpdateUserCodeAsync()
                    If mresponse.Success Then
                        Modified = False
                        Dim LCollection As LKCreditReasonViewModelCollection = Nothing
                        ' The collection is used only when the console's display container
                        ' currently holds a credit reason lookup collection; otherwise Nothing is
                        ' passed and only the sync copy is sent.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKCreditReasonViewModelCollection Then
                            LCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If
                        Await UpdateLKDataAsync(DataProxy, LCollection)
                        If Not LCollection Is Nothing Then LCollection.RefreshLookupList()
                        RaisePropertyChanged("LKViewModel")
                        ' AcceptAllChanges runs after UpdateLKDataAsync, which has already read
                        ' the record's added, modified or deleted state.
                        ItemModel.AcceptAllChanges()

                    End If

                End If
            End If
            ' Runs for both saved and unchanged records, provided every earlier step succeeded.
            If mresponse.Success Then
                mresponse = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return mresponse
    End Function

    Public Async Function UpdateLKDataAsync(ByVal CreditReasonProxy As CreditReasonProxy, ByVal LKCreditReasonViewModelCollection As LKCreditReasonViewModelCollection) As Task
        'This is always completed after a successful update
        'Update the parent view model with parent data
        If Me.ItemModel.WasAddedOrModified Then

            ' The sync copy is built from the current key, description and Archive flag, not from
            ' ItemModel itself.
            Dim nCRL As New CreditReasonModel With {.CreditReason = CreditReason, .CreditReasonDsc = CreditReasonDsc}
            nCRL.Archive = Archive
            Dim CreditReasonModel As CreditReasonModel

            CreditReasonModel = nCRL

            ' The sync update is sent before the collection is touched, so a missing collection
            ' still gets the sync.
            Await CreditReasonProxy.UpdateCreditReasonToSyncAsync(True, CreditReasonModel)

            'Update the LK Collection. If its already loaded then this will be replaced

            If LKCreditReasonViewModelCollection Is Nothing Then Return

            ' The lookup row is re-read by key so the collection shows server-side values.
            Dim LKM As ServerLKModelReplyContext(Of LKCreditReasonModel) = Await CreditReasonProxy.CreditReasonLookupItemAsync(Me.CreditReason)
            If LKM.Success AndAlso Not LKM.Model Is Nothing Then
                Dim LKModel As LKCreditReasonModel = LKM.Model
                ' A new record is appended to VMLK and made current. An existing one has its model
                ' swapped on the entry with the same ID, and nothing happens if no entry matches.
                If Me.ItemModel.WasAdded Then

                    If LKCreditReasonViewModelCollection.VMLK Is Nothing Then Return
                    Dim LViewModel As LKCreditReasonViewModel = New LKCreditReasonViewModel With {.LKCreditReasonModel = LKModel}
                    LKCreditReasonViewModelCollection.VMLK.Add(LViewModel)
                    Await LKCreditReasonViewModelCollection.SetCurrentLKViewModelAsync(LViewModel)

                Else
                    If LKCreditReasonViewModelCollection Is Nothing Then Return
                    If LKCreditReasonViewModelCollection.VMLK Is Nothing Then Return
                    Dim Existing As LKCreditReasonViewModel = LKCreditReasonViewModelCollection.VMLK.Where(Function(x) x.ID = Me.CreditReason).FirstOrDefault
                    If Existing Is Nothing Then Return
                    Existing.LKCreditReasonModel = LKModel
                End If
            End If

        ElseIf Me.ItemModel.WasDeleted Then
            Dim LViewModel As LKCreditReasonViewModel = Nothing
            If LKCreditReasonViewModelCollection IsNot Nothing Then

                ' On delete, the entry with the same ID is removed. If the filtered list is then
                ' empty the current item is cleared, otherwise the selection is reset to -1.
                LViewModel = LKCreditReasonViewModelCollection.VMLK.Where(Function(x) x.ID = Me.CreditReason).FirstOrDefault
                Dim LKModel As LKCreditReasonModel = If(LViewModel Is Nothing, Nothing, LViewModel.LKCreditReasonModel)

                LKCreditReasonViewModelCollection.VMLK.Remove(LViewModel)
                If LKCreditReasonViewModelCollection.VMFilteredLK.Count = 0 Then

                    Await LKCreditReasonViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKCreditReasonViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
            ' The delete sync runs whether or not a collection was passed.
            Await CreditReasonProxy.DeleteCreditReasonToSyncAsync(True, Me.CreditReason)

        End If
    End Function

    ''' <summary>
    ''' Overload for callers with no lookup collection: it only sends the update or delete sync.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal CreditReasonProxy As CreditReasonProxy) As Task

        'This is always completed after a successful update
        'Update the parent view model with parent data
        If Me.ItemModel.WasAddedOrModified Then

            Dim nCRL As New CreditReasonModel With {.CreditReason = CreditReason, .CreditReasonDsc = CreditReasonDsc}
            nCRL.Archive = Archive
            Dim CreditReasonModel As CreditReasonModel

            CreditReasonModel = nCRL

            Await CreditReasonProxy.UpdateCreditReasonToSyncAsync(True, CreditReasonModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await CreditReasonProxy.DeleteCreditReasonToSyncAsync(True, Me.CreditReason)
        End If
    End Function

    ''' <summary>
    ''' Lookups come with the record's merged lookup view model, so nothing is loaded; the flag is
    ''' set and True is returned.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Lookups are Loaded with the Records LK View Model (Merged Record and LK)
        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function
#End Region

End Class
