' Binds one assessment record to the UI, exposing each field of an AssessmentModel together with a
' label, a visibility flag and a tooltip. Field getters read from ItemModel once a record is
' loaded and otherwise fall back to the lookup view model (LKAssessmentViewModel). Setters write
' through ChangePropertyValue and then report to PropertyModified. GetItemAsync loads the record
' through DataProxy.AssessmentProxy. SaveDataAsync runs the before-update hooks, the proxy update
' and the after-update hooks, then calls UpdateLKDataAsync so the display container's lookup
' collection matches the saved record.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AssessmentViewModel
Inherits RecordCardBaseViewModel(Of AssessmentModel)

#Region " Public Properties"
    
''' <summary>
''' The getter checks its sources in a fixed order: design mode first, then the loaded ItemModel,
''' then the lookup view model's "ID" value. When none of these is available it returns Nothing,
''' which for a Guid property is the type's default value.
''' </summary>
<VSEditor("tblAssessment", "Assessment")> _
Public Property Assessment As Guid
    Get
        If Bootstrapper.IsDesignMode Then
            'ensure named type (Guid, String, Integer, Boolean, DateTime) matches the property type (definition in the Model). 
            Return Guid.Parse("00000000-0000-0000-0000-000000000000") 
            
        ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.Assessment
            
        ElseIf Me.LKAssessmentViewModel IsNot Nothing
            Return Me.LKAssessmentViewModel.GetValue(Of Guid)("ID")

        Else                            
            Return Nothing
        End If     

    End Get
    Set (value As Guid)

        ' Writes are dropped when no ItemModel is loaded. Assigning the key before GetItemAsync
        ' has filled ItemModel, as SetRecordID does, therefore changes nothing.
        If ItemModel IsNot Nothing Then
            ' The old value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives the value from before the assignment.
            Dim PrevValue As Guid = ItemModel.Assessment
            If ChangePropertyValue(ItemModel.Assessment, value, "Assessment") Then
                RaisePropertyChanged("Assessment")
                
            End If
            ' PropertyModified is called even when ChangePropertyValue reports no change, so it
            ' also sees an assignment of the same value.
            PropertyModified("Assessment", PrevValue, True)
        End If
    End Set
End Property
Public ReadOnly Property Assessment_Label As String
    Get
        Dim Comment As String = ""
        ' A label defined by user code wins. When UserGetLabelDsc returns False, the language
        ' string keyed by the property name is used, with the English text as its default.
        If Not UserGetLabelDsc("Assessment", Comment) Then Comment = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
        Return Comment
    End Get
End Property
Public ReadOnly Property Assessment_Visible As Boolean
    Get
        ' Hide maps to False, Show and Notspecified map to True, and any other enum value hides
        ' the field.
        Select Case UserCodeCheckVisibility("Assessment")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else
                Return False
            End Select
    End Get
End Property

Public ReadOnly Property Assessment_ToolTip As String
    Get
        ' A non-empty user-defined tooltip wins. Otherwise the language key is the property name
        ' plus "_ToolTip".
        Dim Comment As String = UserDefinedToolTip("Assessment")
        If Comment = "" Then Comment = XperiosLanguage.GetLanguageString("Assessment_ToolTip", "Enter Assessment")
        Return Comment
    End Get
End Property

<VSEditor("tblAssessment", "AssessmentCode", MaxLength:=10)> _
Public Property AssessmentCode As String
    Get

        ' Uses the same source order as Assessment, reading the lookup view model's
        ' "AssessmentCode" value when no ItemModel is loaded.
        If Bootstrapper.IsDesignMode Then
            'ensure named type (Guid, String, Integer, Boolean, DateTime) matches the property type (definition in the Model). 
        Return "(AssessmentCode Value)" 
        
        ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AssessmentCode
        
        ElseIf Me.LKAssessmentViewModel IsNot Nothing
        Return Me.LKAssessmentViewModel.GetValue(Of String)("AssessmentCode")
    
        Else
            Return Nothing
        End If


    End Get
    Set (value As String)

        ' A Nothing assignment is ignored, so the stored code can never be set to Nothing through
        ' this setter. An empty string still passes through.
        If value Is Nothing Then
                Exit Property
            End If

        If ItemModel IsNot Nothing Then
            Dim PrevValue As String = ItemModel.AssessmentCode
            If ChangePropertyValue(ItemModel.AssessmentCode, value, "AssessmentCode") Then
                RaisePropertyChanged("AssessmentCode")
                
            End If
            PropertyModified("AssessmentCode", PrevValue, True)
        End If
    End Set
End Property
Public ReadOnly Property AssessmentCode_Label As String
    Get
        Dim Comment As String = ""
        If Not UserGetLabelDsc("AssessmentCode", Comment) Then Comment = XperiosLanguage.GetLanguageString("AssessmentCode", "Assessment Code")
        Return Comment
    End Get
End Property
Public ReadOnly Property AssessmentCode_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("AssessmentCode")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' When user code leaves visibility unspecified, card view hides an empty code.
                ' VB's = treats Nothing as equal to "", so a missing code is hidden as well. Every
                ' other view mode shows the field.
                If ViewMode = DisplayViewModeEnum.Card
                    If AssessmentCode = "" Then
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

Public ReadOnly Property AssessmentCode_ToolTip As String
    Get
        Dim Comment As String = UserDefinedToolTip("AssessmentCode")
        If Comment = "" Then Comment = XperiosLanguage.GetLanguageString("AssessmentCode_ToolTip", "Enter Assessment Code")
        Return Comment
    End Get
End Property

''' <summary>
''' When no source is available, Return Nothing yields 0 for this Integer property, and the card
''' visibility check below then treats the field as empty.
''' </summary>
<VSEditor("tblAssessment", "AssessmentValue")> _
Public Property AssessmentValue As Integer
    Get

        If Bootstrapper.IsDesignMode Then
            'ensure named type (Guid, String, Integer, Boolean, DateTime) matches the property type (definition in the Model). 
        Return 1 
        
        ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AssessmentValue
        
        ElseIf Me.LKAssessmentViewModel IsNot Nothing
        Return Me.LKAssessmentViewModel.GetValue(Of Integer)("AssessmentValue")
    
        Else
            Return Nothing
        End If


    End Get
    Set (value As Integer)

        If ItemModel IsNot Nothing Then
            Dim PrevValue As Integer = ItemModel.AssessmentValue
            If ChangePropertyValue(ItemModel.AssessmentValue, value, "AssessmentValue") Then
                RaisePropertyChanged("AssessmentValue")
                
            End If
            PropertyModified("AssessmentValue", PrevValue, True)
        End If
    End Set
End Property
Public ReadOnly Property AssessmentValue_Label As String
    Get
        Dim Comment As String = ""
        If Not UserGetLabelDsc("AssessmentValue", Comment) Then Comment = XperiosLanguage.GetLanguageString("AssessmentValue", "Assessment Value")
        Return Comment
    End Get
End Property
Public ReadOnly Property AssessmentValue_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("AssessmentValue")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = DisplayViewModeEnum.Card
                    ' Example in card view with visibility unspecified: AssessmentValue 0 hides
                    ' the field and 3 shows it. In other view modes both values are shown. A
                    ' stored value of 0 is therefore only visible in card view if user code
                    ' returns Show.
                    If AssessmentValue = 0 Then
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

Public ReadOnly Property AssessmentValue_ToolTip As String
    Get
        Dim Comment As String = UserDefinedToolTip("AssessmentValue")
        If Comment = "" Then Comment = XperiosLanguage.GetLanguageString("AssessmentValue_ToolTip", "Enter Assessment Value")
        Return Comment
    End Get
End Property

''' <summary>
''' Follows the same getter, setter and companion pattern as AssessmentValue, with the lookup key
''' "NQEQUIV".
''' </summary>
<VSEditor("tblAssessment", "NQEQUIV")> _
Public Property NQEQUIV As Integer
    Get

        If Bootstrapper.IsDesignMode Then
            'ensure named type (Guid, String, Integer, Boolean, DateTime) matches the property type (definition in the Model). 
        Return 1 
        
        ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.NQEQUIV
        
        ElseIf Me.LKAssessmentViewModel IsNot Nothing
        Return Me.LKAssessmentViewModel.GetValue(Of Integer)("NQEQUIV")
    
        Else
            Return Nothing
        End If


    End Get
    Set (value As Integer)

        If ItemModel IsNot Nothing Then
            Dim PrevValue As Integer = ItemModel.NQEQUIV
            If ChangePropertyValue(ItemModel.NQEQUIV, value, "NQEQUIV") Then
                RaisePropertyChanged("NQEQUIV")
                
            End If
            PropertyModified("NQEQUIV", PrevValue, True)
        End If
    End Set
End Property
Public ReadOnly Property NQEQUIV_Label As String
    Get
        Dim Comment As String = ""
        If Not UserGetLabelDsc("NQEQUIV", Comment) Then Comment = XperiosLanguage.GetLanguageString("NQEQUIV", "NQEQUIV")
        Return Comment
    End Get
End Property
Public ReadOnly Property NQEQUIV_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("NQEQUIV")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = DisplayViewModeEnum.Card
                    ' Card view hides NQEQUIV when it is 0, including the 0 the getter returns
                    ' when no source is available.
                    If NQEQUIV = 0 Then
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

Public ReadOnly Property NQEQUIV_ToolTip As String
    Get
        Dim Comment As String = UserDefinedToolTip("NQEQUIV")
        If Comment = "" Then Comment = XperiosLanguage.GetLanguageString("NQEQUIV_ToolTip", "Enter NQEQUIV")
        Return Comment
    End Get
End Property

''' <summary>
''' Follows the same pattern, with the lookup key "Position".
''' </summary>
<VSEditor("tblAssessment", "Position")> _
Public Property Position As Integer
    Get

        If Bootstrapper.IsDesignMode Then
            'ensure named type (Guid, String, Integer, Boolean, DateTime) matches the property type (definition in the Model). 
        Return 1 
        
        ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Position
        
        ElseIf Me.LKAssessmentViewModel IsNot Nothing
        Return Me.LKAssessmentViewModel.GetValue(Of Integer)("Position")
    
        Else
            Return Nothing
        End If


    End Get
    Set (value As Integer)

        If ItemModel IsNot Nothing Then
            Dim PrevValue As Integer = ItemModel.Position
            If ChangePropertyValue(ItemModel.Position, value, "Position") Then
                RaisePropertyChanged("Position")
                
            End If
            PropertyModified("Position", PrevValue, True)
        End If
    End Set
End Property
Public ReadOnly Property Position_Label As String
    Get
        Dim Comment As String = ""
        If Not UserGetLabelDsc("Position", Comment) Then Comment = XperiosLanguage.GetLanguageString("Position", "Position")
        Return Comment
    End Get
End Property
Public ReadOnly Property Position_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Position")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If ViewMode = DisplayViewModeEnum.Card
                    ' In card view with unspecified visibility, Position 0 is hidden and any other
                    ' value is shown.
                    If Position = 0 Then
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

Public ReadOnly Property Position_ToolTip As String
    Get
        Dim Comment As String = UserDefinedToolTip("Position")
        If Comment = "" Then Comment = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
        Return Comment
    End Get
End Property

#End Region

#Region " Derived Properties"
    ''' <summary>
    ''' Resolution order: a fixed "AB" in design mode, then GetAbbrv, then, if that is empty, either
    ''' an abbreviation built from DisplayName (no lookup view model) or the lookup view model's own
    ''' AbbrvDsc.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            Dim Abbrv As String = GetAbbrv()
            If Abbrv = "" Then
                If LKViewModel Is Nothing Then
                    Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    
                Else
                    Abbrv = LKViewModel.AbbrvDsc
                End If
            End If
        
            Return Abbrv
        End Get
    End Property

    ''' <summary>
    ''' Resolution order: GetDisplayName first. If that is empty and no lookup view model exists,
    ''' the AssessmentCode is used. If the code is also empty and the loaded record is newly added,
    ''' the text is "Adding New Record". When a lookup view model exists, its DisplayName is used.
    ''' Example: no override, no lookup, code "A1" gives "A1". An empty code on an added record
    ''' gives "Adding New Record". An empty code on an existing record gives "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Prop As String = GetDisplayName()
            If prop = "" then
                If LKViewModel is nothing
                     Prop  = If(AssessmentCode Is Nothing, "", AssessmentCode)
                    If Prop = "" AndAlso ItemModel IsNot Nothing Then
                        If ItemModel.IsAdded Then
                            Prop = "Adding New Record"
                        End If
                    End If
                Else
                    Prop = LKViewModel.DisplayName
                End If
            End If
            Return prop
        End Get
    End Property
    
    ''' <summary>
    ''' Exposes LKViewModel as the assessment lookup type. The field getters above use it as their
    ''' fallback source.
    ''' </summary>
    Public ReadOnly Property LKAssessmentViewModel As LKAssessmentViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region


#Region " Constructors"

    ''' <summary>
    ''' Set only through SetParentExtractViewModel. Nothing else in this class reads it.
    ''' </summary>
    Private Property ParentExtractViewModel As AssessmentViewModel
    Public Sub New()
    
    End Sub

    ''' <summary>
    ''' The root view model, parent view model and complexity flag are assigned before
    ''' InitialiseViewModel is called.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
                         
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()        
    
    End Sub


#End Region

#Region "Load Data Methods"


    ''' <summary>
    ''' Assessments have no lookup values to resolve, so this always reports success.
    ''' </summary>
    Protected Overrides function SetLookupValues() As Boolean

        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        
        ' CType on a reference type throws InvalidCastException when the argument is not an
        ' AssessmentViewModel.
        Me.ParentExtractViewModel = CType(ParentExtractViewModel, AssessmentViewModel)
    End Sub


    ''' <summary>
    ''' There are no dependency lists to clear for this record type.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()


    End Sub


#End Region

    Public Overrides Sub SetRecordID(ID As Guid)
        ' Routes the ID through the Assessment setter, so it only takes effect when ItemModel is
        ' already loaded.
        Assessment = ID
    End Sub


    Public Overrides Function AfterUpdateUserCodeAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        ' TryCast returns Nothing when the display container holds another kind of lookup
        ' collection, and the refresh is then skipped. After a successful save, SaveDataAsync
        ' refreshes the same list again.
        Dim LKVMC = TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKAssessmentViewModelCollection)
        If LKVMC IsNot Nothing Then LKVMC.RefreshLookupList()

        Return MyBase.AfterUpdateUserCodeAsync()

    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the ID first because the parameterless overload loads the record identified by Me.ID.
    Me.ID = ID        
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no reload is needed, an empty reply is returned
        ' and ItemModel is left unchanged.
        If Await UpdateRequiredAsync() = False Then Return new ServerReplyContext()

        Me.LookupsLoaded = Await LoadLookupsAsync()
                             
        BeforeGetItem()
        Dim AssessmentProxy As New DataProxy.AssessmentProxy(UseMaster, false)
        Dim mr = Await AssessmentProxy.GetAssessmentModelAsync(Me.ID)
        If mr.Success Then
            
            ' A successful call that returns no model is turned into a failure carrying a
            ' not-found message, so callers never receive success with a missing record.
            If mr.Model Is Nothing Then
                 mr.ResultInformation = "" 
                mr.Success = false
                mr.ErrorContext = new ErrorContext($"Assessment with ID {ID} not found", "", "")
                Return mr.ToServerReplyContext()
            End If
            ' ItemModel is assigned before the linked tables and AfterGetItemAsync run, so those
            ' steps see the newly loaded record.
            ItemModel = mr.Model

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            
            ' Modified is cleared only after all loading steps, so any changes flagged during
            ' loading do not mark the record as edited.
            MyBase.Modified = False
        End If
        
        Return mr.ToServerReplyContext()
        
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext) 
                     
        ' Returns an empty reply when a lookup view model already exists, so the lookup item is
        ' fetched at most once per instance. On failure LKViewModel stays Nothing and the failing
        ' reply is returned.
        If LKViewModel IsNot Nothing Then Return new ServerReplyContext()
        Using LKAssessmentProxy = New DataProxy.AssessmentProxy(UseMaster, false)
            Dim lkmr = Await LKAssessmentProxy.AssessmentLookupItemAsync(Me.ID)
            If lkmr.Success Then
                LKViewModel = new LKAssessmentViewModel() With {.LKAssessmentModel = lkmr.Model}
            
                Await LoadLookupsAsync()

            End If
            Return lkmr
        End Using
    End Function


    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        
        ' Assessments have no linked tables, so this returns an already-completed empty reply.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext) 
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The user-code pre-processing result controls the whole save. If it fails, nothing is
        ' sent and its reply is returned as is.
        Dim mr As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        If mr.Success Then
            Dim TheProxy As New DataProxy.AssessmentProxy(UseMaster, false)

            ' The proxy is only called for records that are added, modified or deleted. For an
            ' unchanged record, the pre-processing reply flows straight to the post-processing
            ' step.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                mr = Await BeforeUpdateUserCodeAsync()
                
                ' UpdateStages and UpdateProgress are incremented around the proxy call, one stage
                ' and one unit of progress per save.
                UpdateStages += 1

                mr = Await TheProxy.UpdateAssessmentModelAsync(ItemModel)
                
                UpdateProgress += 1
                If mr.Success Then
                    
                    mr = Await AfterUpdateUserCodeAsync()
                    

                    If mr.Success Then
                        Modified = False

                        ' Lookup synchronisation happens after the server update and the
                        ' after-update hook have succeeded.
                        Dim LKVMC = TryCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKAssessmentViewModelCollection)

                        ' UpdateLKDataAsync reads the WasAdded, WasModified and WasDeleted state
                        ' of ItemModel, so it runs before AcceptAllChanges.
                        Await UpdateLKDataAsync(TheProxy, LKVMC)
                        If LKVMC IsNot Nothing Then LKVMC.RefreshLookupList()

                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
               
                End If
                
            End If

            ' Post-processing user code only runs when every earlier step succeeded.
            If mr.Success Then
                mr = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If
    
        Return mr

    End Function
    
    ''' <summary>
    ''' For an added or modified record, this sends a snapshot of the current field values to the
    ''' sync endpoint. It then refetches the lookup item and either appends a new lookup view model
    ''' or swaps the model on the existing one. For a deleted record, it removes the entry from the
    ''' collection and sends a sync delete.
    ''' </summary>
    Public  Async Function UpdateLKDataAsync(AssessmentProxy As DataProxy.AssessmentProxy,
                                      LKAssessmentViewModelCollection As LKAssessmentViewModelCollection) As System.Threading.Tasks.Task

        If ItemModel.WasAddedOrModified Then
            ' The snapshot copies six fields, Assessment, AssessmentCode, Position,
            ' AssessmentValue, NQEQUIV and Archive, read through the view model's properties.
            dim mr  = Await AssessmentProxy.UpdateAssessmentToSyncAsync(True, New AssessmentModel With {.Assessment = Assessment, .AssessmentCode = AssessmentCode, .Position = Position, .AssessmentValue = AssessmentValue, .NQEQUIV = NQEQUIV, .Archive = Archive})
            if LKAssessmentViewModelCollection IsNot Nothing Then
                Dim LKModelReplyContextAssessment = Await AssessmentProxy.AssessmentLookupItemAsync(Me.Assessment)
                If LKModelReplyContextAssessment.Success AndAlso LKModelReplyContextAssessment.Model IsNot Nothing Then
                    Dim LKModel = LKModelReplyContextAssessment.Model
                    If ItemModel.WasAdded Then
                        ' For a new record, the lookup view model is appended to VMLK and made
                        ' current. When VMLK is Nothing, the method stops at this point.
                        If LKAssessmentViewModelCollection.VMLK Is Nothing Then Exit Function

                        Dim LKVM = new LKAssessmentViewModel() With {.LKAssessmentModel = LKModel}
                                
                        LKAssessmentViewModelCollection.VMLK.Add(LKVM)
      
                        Await LKAssessmentViewModelCollection.SetCurrentLKViewModelAsync(LKVM)
                    Else
                        If LKAssessmentViewModelCollection Is Nothing OrElse LKAssessmentViewModelCollection.VMLK Is Nothing Then Exit Function 
                        ' For a modified record, the matching entry is found by ID and only its
                        ' model is replaced. If no entry matches, nothing happens.
                        Dim _LKViewModel = LKAssessmentViewModelCollection.VMLK.Where(Function(x) x.ID = Me.Assessment).FirstOrDefault()
                        If _LKViewModel Is Nothing Then Exit Function 
        
                        _LKViewModel.LKAssessmentModel = LKModel
                    End If
                End If
            End If
        
        ElseIf ItemModel.WasDeleted Then
            Dim LKVM As LKAssessmentViewModel = Nothing
            If LKAssessmentViewModelCollection IsNot Nothing Then 
                LKVM = LKAssessmentViewModelCollection.VMLK.Where(Function(x) x.ID = Me.Assessment).FirstOrDefault() 
                Dim VMLKModel = If(LKVM Is Nothing, Nothing, LKVM.LKAssessmentModel) 'Ensure that the VMLKModel is still available for reporting in the after delete user code
                LKAssessmentViewModelCollection.VMLK.Remove(LKVM) 
                ' After the removal, an empty filtered list clears the current lookup view model.
                ' Otherwise the selection is reset with index -1.
                If LKAssessmentViewModelCollection.VMFilteredLK.Count = 0 Then
                    await LKAssessmentViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKAssessmentViewModelCollection.SetSelectedAsync(-1)
                End If
            End If
                 
            ' The sync delete is sent whether or not a lookup collection was supplied.
            await AssessmentProxy.DeleteAssessmentToSyncAsync(True, Me.Assessment)
        End If
    End Function
        
    ''' <summary>
    ''' The same sync update or delete as the overload above, but without touching any lookup
    ''' collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AssessmentProxy As DataProxy.AssessmentProxy) As System.Threading.Tasks.Task

        If ItemModel.WasAddedOrModified Then
            dim mr  = Await AssessmentProxy.UpdateAssessmentToSyncAsync(True, New AssessmentModel With {.Assessment = Assessment, .AssessmentCode = AssessmentCode, .Position = Position, .AssessmentValue = AssessmentValue, .NQEQUIV = NQEQUIV, .Archive = Archive})
          
        ElseIf ItemModel.WasDeleted Then
                 
            await AssessmentProxy.DeleteAssessmentToSyncAsync(True, Me.Assessment)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Assessments need no lookups, so loading is marked complete and reported as successful
        ' right away.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True) 
    End Function
          
End Class
