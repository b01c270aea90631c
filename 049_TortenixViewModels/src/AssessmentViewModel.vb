' Presents one assessment record to the UI, with editable fields for its code, position, value and
' NQEQUIV, and label, visibility and tooltip helpers for each field. Each field getter reads from
' the loaded ItemModel first and falls back to the lookup view model's column values. GetItem
' loads lookups, fetches the record through AssessmentProxy and then refreshes every binding. Save
' runs the user-code hooks around the proxy update. It then calls UpdateLKData to push the same
' values to the sync store and keep any open lookup list in step with the add, edit or delete.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class AssessmentViewModel
    Inherits RecordCardBaseViewModel(Of AssessmentModel)

#Region " Properties "           

    ''' <summary>
    ''' Getter order is: design mode, then the loaded ItemModel, then the "ID" column of the lookup
    ''' view model, then the type's default. The setter reads the old value from ItemModel, so
    ''' ItemModel must be assigned before any assignment.
    ''' </summary>
    <VSEditor("tblAssessment", "Assessment")>
    Public Property Assessment As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.Assessment
            If LKAssessmentViewModel IsNot Nothing Then Return LKAssessmentViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)            
            With ItemModel
                Dim _oldValue As Guid = .Assessment                
                If ChangePropertyValue(Of Guid)(.Assessment, value, "Assessment") Then RaisePropertyChanged("Assessment")
                ' PropertyModified gets the prior value whether or not ChangePropertyValue
                ' reported a change.
                PropertyModified("Assessment", _oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property Assessment_Label As String                
        Get
            Dim l As String = ""
            ' UserGetLabelDsc fills l and returns True when a user-defined label exists. Otherwise
            ' the text is looked up under the field key, with "Assessment" as the fallback text.
            If Not UserGetLabelDsc("Assessment", l) Then l = GetTextString("Assessment", "Assessment")
            Return l
        End Get
    End Property

    Public ReadOnly Property Assessment_Visible As Boolean                
        Get            
            Select Case UserCodeCheckVisibility("Assessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvVisible
                    Return True
                ' Unlike the other fields, the data-based case returns True in every view mode, so
                ' this field is hidden only by cvHidden or an unrecognised setting.
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDataBased
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modeReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Assessment_ToolTip As String                    
        Get
            ' An empty user-defined tooltip falls back to the fixed "Enter ..." prompt.
            Dim s As String = UserDefinedToolTip("Assessment")
            If s = "" Then s = "Enter Assessment"
            Return s
        End Get        
    End Property

    ''' <summary>
    ''' Same read fallback as Assessment, but it reads the lookup's "AssessmentCode" column, and the
    ''' editor attribute carries a maximum length of 10.
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentCode", MaxLength:=10)>
    Public Property AssessmentCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AssessmentCode Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.AssessmentCode
            If LKAssessmentViewModel IsNot Nothing Then Return LKAssessmentViewModel.GetValue(Of String)("AssessmentCode")
            Return Nothing
        End Get
        Set(value As String)            
            ' Assigning Nothing is ignored entirely: the stored code keeps its value and no
            ' modification is recorded.
            If value IsNot Nothing Then
                With ItemModel
                    Dim _oldValue As String = .AssessmentCode                    
                    If ChangePropertyValue(Of String)(.AssessmentCode, value, "AssessmentCode") Then RaisePropertyChanged("AssessmentCode")
                    PropertyModified("AssessmentCode", _oldValue)
                End With
            End If
        End Set
    End Property

    Public ReadOnly Property AssessmentCode_Label As String                
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("AssessmentCode", l) Then l = GetTextString("AssessmentCode", "Assessment Code")
            Return l
        End Get
    End Property

    Public ReadOnly Property AssessmentCode_Visible As Boolean                
        Get            
            Select Case UserCodeCheckVisibility("AssessmentCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvVisible
                    Return True
                ' With data-based visibility, read-only mode hides the field when it has nothing
                ' to show. For example, a code of Nothing or "" compares equal to "" and returns
                ' False, while any edit mode shows it regardless.
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDataBased
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modeReadOnly
                            If AssessmentCode = "" Then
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

    Public ReadOnly Property AssessmentCode_ToolTip As String                    
        Get
            Dim s As String = UserDefinedToolTip("AssessmentCode")
            If s = "" Then s = "Enter AssessmentCode"
            Return s
        End Get        
    End Property

    <VSEditor("tblAssessment", "Position")>
    Public Property Position As Integer
        Get
            ' Design mode returns 1 so the designer has a number to show. Return Nothing on an
            ' Integer yields 0.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Position
            If LKAssessmentViewModel IsNot Nothing Then Return LKAssessmentViewModel.GetValue(Of Integer)("Position")
            Return Nothing
        End Get
        Set(value As Integer)            
            With ItemModel
                Dim _oldValue As Integer = .Position                
                If ChangePropertyValue(Of Integer)(.Position, value, "Position") Then RaisePropertyChanged("Position")
                ' As with the other setters, the modification is logged with the old value even
                ' when the new value is equal.
                PropertyModified("Position", _oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property Position_Label As String                
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("Position", l) Then l = GetTextString("Position", "Position")
            Return l
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean                
        Get            
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDataBased
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modeReadOnly
                            ' Comparing an Integer to Nothing compares it to 0. So a record whose
                            ' Position is 0 hides this field in read-only mode, and a Position of
                            ' 3 shows it.
                            If Position = Nothing Then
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

    Public ReadOnly Property Position_ToolTip As String                    
        Get
            Dim s As String = UserDefinedToolTip("Position")
            If s = "" Then s = "Enter Position"
            Return s
        End Get        
    End Property

    ''' <summary>
    ''' Same read fallback chain as Position, reading the lookup's "AssessmentValue" column.
    ''' </summary>
    <VSEditor("tblAssessment", "AssessmentValue")>
    Public Property AssessmentValue As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.AssessmentValue
            If LKAssessmentViewModel IsNot Nothing Then Return LKAssessmentViewModel.GetValue(Of Integer)("AssessmentValue")
            Return Nothing
        End Get
        Set(value As Integer)            
            With ItemModel
                Dim _oldValue As Integer = .AssessmentValue                
                If ChangePropertyValue(Of Integer)(.AssessmentValue, value, "AssessmentValue") Then RaisePropertyChanged("AssessmentValue")
                PropertyModified("AssessmentValue", _oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property AssessmentValue_Label As String                
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("AssessmentValue", l) Then l = GetTextString("AssessmentValue", "Assessment Value")
            Return l
        End Get
    End Property

    Public ReadOnly Property AssessmentValue_Visible As Boolean                
        Get            
            Select Case UserCodeCheckVisibility("AssessmentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDataBased
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modeReadOnly
                            ' A stored value of 0 equals Nothing here, so it is treated as empty
                            ' and hidden in read-only mode.
                            If AssessmentValue = Nothing Then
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

    Public ReadOnly Property AssessmentValue_ToolTip As String                    
        Get
            Dim s As String = UserDefinedToolTip("AssessmentValue")
            If s = "" Then s = "Enter AssessmentValue"
            Return s
        End Get        
    End Property

    ''' <summary>
    ''' NQEQUIV follows the same pattern as the other integer fields, reading the lookup's "NQEQUIV"
    ''' column when no ItemModel is loaded.
    ''' </summary>
    <VSEditor("tblAssessment", "NQEQUIV")>
    Public Property NQEQUIV As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.NQEQUIV
            If LKAssessmentViewModel IsNot Nothing Then Return LKAssessmentViewModel.GetValue(Of Integer)("NQEQUIV")
            Return Nothing
        End Get
        Set(value As Integer)            
            With ItemModel
                Dim _oldValue As Integer = .NQEQUIV                
                If ChangePropertyValue(Of Integer)(.NQEQUIV, value, "NQEQUIV") Then RaisePropertyChanged("NQEQUIV")
                PropertyModified("NQEQUIV", _oldValue)
            End With
        End Set
    End Property

    Public ReadOnly Property NQEQUIV_Label As String                
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("NQEQUIV", l) Then l = GetTextString("NQEQUIV", "NQEQUIV")
            Return l
        End Get
    End Property

    Public ReadOnly Property NQEQUIV_Visible As Boolean                
        Get            
            Select Case UserCodeCheckVisibility("NQEQUIV")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvDataBased
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modeReadOnly
                            ' As with Position, 0 counts as empty and hides the field in read-only
                            ' mode.
                            If NQEQUIV = Nothing Then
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

    Public ReadOnly Property NQEQUIV_ToolTip As String                    
        Get
            Dim s As String = UserDefinedToolTip("NQEQUIV")
            If s = "" Then s = "Enter NQEQUIV"
            Return s
        End Get        
    End Property

    ''' <summary>
    ''' A non-empty GetAbbrv result wins. Otherwise the lookup view model's abbreviation is used if
    ''' one is attached. Failing that, the abbreviation is derived from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            Dim i_AbbrvDsc As String = GetAbbrv()
            If i_AbbrvDsc = "" Then
                If LKViewModel Is Nothing Then
                    i_AbbrvDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    i_AbbrvDsc = LKViewModel.AbbrvDsc
                End If
            End If
            Return i_AbbrvDsc
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName takes priority. With no lookup view model the code is used, and a newly added
    ''' record with no code yet shows "Adding New Record". With a lookup view model its DisplayName
    ''' is used instead.
    ''' </summary>
    Public ReadOnly Property DisplayName As String
        Get                        
            Dim _DisplayName As String = GetDisplayName()
            If _DisplayName = "" Then
                If LKViewModel Is Nothing Then
                    ' Maps a Nothing code to "" so the empty check below works.
                    _DisplayName = CoreFunctions.IIf(AssessmentCode Is Nothing, "", AssessmentCode)
                    If _DisplayName = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then _DisplayName = "Adding New Record"
                Else
                    _DisplayName = LKViewModel.DisplayName
                End If
            End If
            Return _DisplayName
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A user-defined width is used only when positive. Zero or a negative value falls back
            ' to 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()            
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with 380 as the fallback height.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()            
            Return 380
        End Get
    End Property
#End Region

    Private Property vmLK As ObservableCollection(Of ILKassessmentViewModel)    
    ''' <summary>
    ''' Exposes the inherited LKViewModel as the assessment lookup view model, so the field getters
    ''' can read named columns from it when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKAssessmentViewModel As LKassessmentViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Parameterless constructor, used by the design-mode instance below.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' ViewModel is optional. When it is omitted, the parent record card also serves as
    ''' ParentViewModel.
    ''' </summary>
    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)        
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub

    ''' <summary>
    ''' There are no lookup fields to populate, so this reports success unconditionally.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean                    
        Dim i_OK As Boolean = True
        
        Return i_OK        
    End Function

    ''' <summary>
    ''' There are no dependency lists to clear for this record.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
                                        
    End Sub

    ''' <summary>
    ''' There are no linked tables to load. GetItem still calls this after assigning ItemModel.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()                            
        
    End Sub

    ''' <summary>
    ''' The ID goes through the Assessment setter, so it is change-tracked like a user edit and
    ''' requires ItemModel to be set.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Assessment = ID
    End Sub

    ''' <summary>
    ''' Builds an instance with an empty item model and an empty lookup view model for the designer.
    ''' The getters short-circuit on design mode, so these models only need to exist.
    ''' </summary>
    Public Shared ReadOnly Property AssessmentViewModel_DesignMode As AssessmentViewModel
        Get
            Dim AssessmentViewModel = New AssessmentViewModel
            AssessmentViewModel.ItemModel = New AssessmentModel            
            Dim LKAssessmentModel = New LKAssessmentModel            
            Dim LKAssessmentViewModel = New LKAssessmentViewModel()
            LKAssessmentViewModel.LKAssessmentModel = LKAssessmentModel
            AssessmentViewModel.LKViewModel = LKAssessmentViewModel            
            Return AssessmentViewModel
        End Get
    End Property

#Region " Proxy access "
        
    ''' <summary>
    ''' Stores the ID on the instance first, because the parameterless overload reads Me.ID when
    ''' calling the proxy. An omitted mask passes through as 0.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        'Alway Load Lookups before we load the item                
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired says nothing needs reloading, a new ServerReplyContext is returned
        ' without any server call.
        If UpdateRequired() Then
            LookupsLoaded = Await LoadLookups()

            'On the assumption that all goes well we fire an event
            'to indicate that a load is being attempted
            BeforeGetItem()

            'Now load this item
            Dim _AssessmentProxy As New AssessmentProxy                
            Dim ModelReplyContext = Await _AssessmentProxy.GetAssessmentAsync(ID, False)
            ' A proxy failure is skipped straight to the return below, leaving the current
            ' ItemModel and Modified flag untouched.
            If ModelReplyContext.Success Then
                If ModelReplyContext.Model Is Nothing Then
                    'If we get here then no record was found
                    ModelReplyContext.ResultInformation = ""
                    ' A successful call with no model is turned into a failure that carries a
                    ' not-found message naming the ID, so callers can treat it like any other
                    ' error.
                    ModelReplyContext.Success = False
                    ModelReplyContext.ErrorContext = New ErrorContext(String.Format("Assessment with ID {0} not found", ID), "", "")
                    Return ModelReplyContext.ToServerReplyContext()
                End If
                                
                'Now set the item model received from proxy into the local item
                ItemModel = ModelReplyContext.Model                        

                'Load linked tables
                LoadLinkedTables()

                'Set up any remaining information
                AfterGetItem()

                'Raise property changed for all properites
                RaisePropertyChanged("")

                'We reset the modified flag so we don't immediatley get asked to save again
                Modified = False
            End If
            ' Converts the model-typed reply into the plain ServerReplyContext that callers
            ' expect, whether it succeeded or failed.
            Return ModelReplyContext.ToServerReplyContext()            
        Else
            Return New ServerReplyContext                
        End If
    End Function

    ''' <summary>
    ''' Fetches the lookup row only when no lookup view model is attached yet. An already attached
    ''' one makes this return an empty ServerReplyContext without contacting the server.
    ''' </summary>
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        Dim _AssessmentProxy As AssessmentProxy
        If LKViewModel Is Nothing Then
            _AssessmentProxy = New AssessmentProxy            
        Else
            Return New ServerReplyContext
        End If

        ' The Finally block disposes the proxy even if the await throws. In the early-return path
        ' the proxy was never created, so the IsNot Nothing check skips disposal.
        Try
            'No includes or joins required to display from here              
            Dim ModelListReplyContext = Await _AssessmentProxy.AssessmentLookupItemAsync(ID, False)
            If ModelListReplyContext.Success Then                
                ' The returned assessment lookup row is used.
                LKViewModel = New LKAssessmentViewModel With {.LKAssessmentModel = ModelListReplyContext.Model}
                Await LoadLookups()
            End If
            Return ModelListReplyContext
        Finally            
            If _AssessmentProxy IsNot Nothing Then _AssessmentProxy.Dispose()            
        End Try      
    End Function
    
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Nothing happens, not even the progress display, unless OKToSave succeeds. The final
        ' return then carries whichever step last set ServerReplyContext.
        Dim ServerReplyContext As ServerReplyContext = OKToSave()
        If ServerReplyContext.Success Then     
            ' StartScreenUpdate here is always matched by EndScreenUpdate below, even when a later
            ' step fails.
            StartScreenUpdate("Updating " & DisplayName, 0)
            ServerReplyContext = Await BeforeUpdateUserCode()
            If ServerReplyContext.Success Then
                Dim _AssessmentProxy As New AssessmentProxy                    
                ' An unchanged item skips the server call. The method then returns the successful
                ' BeforeUpdateUserCode result.
                If ItemModel.IsAddedOrModifiedOrDeleted Then
                    ' UpdateStages is counted before the call and UpdateProgress after it, so the
                    ' progress display advances by one stage per server update.
                    UpdateStages += 1
                    ServerReplyContext = Await _AssessmentProxy.UpdateAssessmentAsync(ItemModel, False)                    
                    UpdateProgress += 1
                    If ServerReplyContext.Success Then
                        Dim LKAssessmentViewModels As LKAssessmentViewModelCollection = Nothing
                        ' The console's open lookup list is used only when it holds assessment
                        ' lookups. Otherwise it stays Nothing, and UpdateLKData only syncs without
                        ' touching any list.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKAssessmentViewModelCollection Then LKAssessmentViewModels = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        ServerReplyContext = Await AfterUpdateUserCode()
                        If ServerReplyContext.Success Then
                            ' Modified is cleared only after AfterUpdateUserCode succeeds, so a
                            ' failing hook leaves the record marked dirty.
                            Modified = False
                            Await UpdateLKData(_AssessmentProxy, LKAssessmentViewModels)
                            If LKAssessmentViewModels IsNot Nothing Then LKAssessmentViewModels.RefreshLookupList()
                            RaisePropertyChanged("LKViewModel")
                            ' AcceptAllChanges runs last, after UpdateLKData has branched on the
                            ' item's added, modified or deleted state and the lookup list has been
                            ' refreshed.
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If
            End If
            EndScreenUpdate()
        End If
        Return ServerReplyContext            
    End Function


    ''' <summary>
    ''' Mirrors the saved record into the sync store and into the given lookup collection. An added
    ''' record appends a new lookup entry, an edited one replaces the model of the matching entry,
    ''' and a deleted one removes it.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal AssessmentProxy As AssessmentProxy, ByVal LKAssessmentViewModelCollection As LKAssessmentViewModelCollection) As Task     
        If (ItemModel.WasAddedOrModified()) Then
            ' In this branch the local named Assessment shadows the property, so the record's ID
            ' is taken explicitly through Me.Assessment.
            Dim Assessment As New syncAssessmentModel
            Assessment.Assessment = Me.Assessment
            Assessment.AssessmentCode = Me.AssessmentCode
            Assessment.Position = Me.Position
            Assessment.AssessmentValue = Me.AssessmentValue
            Assessment.NQEQUIV = Me.NQEQUIV
            ' The values are read through this view model's properties, which in turn read the
            ' just-saved ItemModel.
            Assessment.Archive = Me.Archive
            Dim AssessmentLK As syncAssessmentModel = Assessment
            Await AssessmentProxy.UpdateAssessmentToSyncAsync(True, AssessmentLK, False)
            If LKAssessmentViewModelCollection IsNot Nothing Then
                ' The lookup row is re-read from the server after the sync update, so the list
                ' shows the row as the server now holds it.
                Dim LKReplyContext = Await AssessmentProxy.AssessmentLookupItemAsync(Me.Assessment, False)
                If LKReplyContext.Success AndAlso LKReplyContext.Model IsNot Nothing Then
                    Dim LKAssessmentModel As LKassessmentModel = LKReplyContext.Model
                    If (ItemModel.WasAdded()) Then
                        If LKAssessmentViewModelCollection.vmLK IsNot Nothing Then LKAssessmentViewModelCollection.vmLK.Add(New LKAssessmentViewModel With {.LKAssessmentModel = LKAssessmentModel})
                    Else
                        ' Entries are matched by ID. When no entry matches, the list is left
                        ' unchanged.
                        Dim vmLK As LKAssessmentViewModel = LKAssessmentViewModelCollection.vmLK.Where(Function(lk) lk.ID = Me.Assessment).FirstOrDefault()
                        If vmLK IsNot Nothing Then vmLK.LKAssessmentModel = LKAssessmentModel
                    End If
                End If
            End If
        ElseIf (ItemModel.WasDeleted()) Then
            Dim vmLK As LKAssessmentViewModel = Nothing
            Dim LKAssessmentModel As LKAssessmentModel
            If LKAssessmentViewModelCollection IsNot Nothing Then
                ' With no local variable in this branch, Assessment here is the property, meaning
                ' the deleted record's ID.
                vmLK = LKAssessmentViewModelCollection.vmLK.Where(Function(lk) lk.ID = Assessment).FirstOrDefault()
                If vmLK IsNot Nothing Then
                    LKAssessmentModel = vmLK.LKAssessmentModel
                    LKAssessmentViewModelCollection.vmLK.Remove(vmLK)
                End If
            End If
            ' The sync delete runs whether or not a matching list entry was found or a collection
            ' was given.
            Await AssessmentProxy.DeleteAssessmentToSyncAsync(True, Assessment, False)
        End If        
    End Function

    ''' <summary>
    ''' Pushes the same values to the sync store as the overload above, without touching any lookup
    ''' list.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal AssessmentProxy As AssessmentProxy) As Task     
        If (ItemModel.WasAddedOrModified()) Then
            Dim Assessment As New syncAssessmentModel
            Assessment.Assessment = Me.Assessment
            Assessment.AssessmentCode = Me.AssessmentCode
            Assessment.Position = Me.Position
            Assessment.AssessmentValue = Me.AssessmentValue
            Assessment.NQEQUIV = Me.NQEQUIV
            Assessment.Archive = Me.Archive
            Dim AssessmentLK As syncAssessmentModel = Assessment
            Await AssessmentProxy.UpdateAssessmentToSyncAsync(True, AssessmentLK, False)            
        ElseIf (ItemModel.WasDeleted()) Then
            ' Assessment here is the property, so the deleted record's ID is sent.
            Await AssessmentProxy.DeleteAssessmentToSyncAsync(True, Assessment, False)
        End If        
    End Function

    ''' <summary>
    ''' This record has no lookups to fetch, so it marks them loaded and returns an already
    ''' completed True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region 'Proxy access

End Class
