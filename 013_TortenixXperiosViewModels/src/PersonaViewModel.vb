' Record-card view model for one persona record. It exposes the record's identifier, short
' description and full description, each with label, visibility and tooltip companions for the UI.
' Getters read the loaded ItemModel first and fall back to the associated lookup view model, while
' setters write only to a loaded model. GetItemAsync loads the model through a PersonaProxy and
' then runs the linked-table and after-load steps. SaveDataAsync sends changes between user-code
' hooks and then passes the same change to sync and to the on-screen lookup collection through
' UpdateLKDataAsync.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer On

#End Region

#Region " Imports "

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports HtmlAgilityPack

Imports System.ComponentModel

#End Region

Public Class PersonaViewModel
    Inherits RecordCardBaseViewModel(Of PersonaModel)

#Region "Models"

#Region " Properties "

    <VSEditor("tblPersona", "Persona")>
    Public Property Persona() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A loaded full model wins over the lookup row. With neither present, the default Guid
            ' is returned.
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.Persona
            If LKPersonaViewModel Is Nothing = False Then Return LKPersonaViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' With no ItemModel loaded the assignment is silently dropped, and this includes calls
            ' made through SetRecordID.
            If Me.ItemModel IsNot Nothing Then
                ' The value from before the change is captured first so that PropertyModified can
                ' be given what the field held before this set.
                Dim origValue = Me.ItemModel.Persona
                ' Change notification depends on ChangePropertyValue reporting a change, but
                ' PropertyModified below is called either way.
                If Me.ChangePropertyValue(Me.ItemModel.Persona, value, NameOf(Me.Persona)) Then Me.RaisePropertyChanged(NameOf(Me.Persona))
                Me.PropertyModified(NameOf(Me.Persona), origValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Persona_Label As String
        Get
            Dim sLabel = ""
            ' A user-defined label takes priority. Otherwise the language string keyed by the
            ' property name is used, with "Persona" as its fallback text.
            If Me.UserGetLabelDsc(NameOf(Persona), sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString(NameOf(Persona), "Persona")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Persona_Visible As Boolean
        Get
            ' User code can force Hide or Show. Only when it leaves the choice Notspecified does
            ' the view mode decide.
            Select Case Me.UserCodeCheckVisibility(NameOf(Persona))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True here, so an unspecified identifier field is shown
                    ' in every view mode.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Show : Return True
                        Case Else : Return True
                    End Select
            End Select

            ' Reached only for an enum value not matched above, which then hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property Persona_ToolTip As String
        Get
            Dim sToolTip = Me.UserDefinedToolTip(NameOf(Persona))
            ' An empty user tooltip falls back to the language string keyed as "Persona_ToolTip".
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(Persona_ToolTip), "Enter Persona")
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblPersona", "PersonaDsc", MaxLength:=100)>
    Public Property PersonaDsc As String
        Get
            ' The designer gets a visible placeholder rather than touching a model.
            If Bootstrapper.IsDesignMode Then Return "(PersonaDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.PersonaDsc
            If LKPersonaViewModel Is Nothing = False Then Return LKPersonaViewModel.GetValue(Of String)("PersonaDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing values are ignored, so this setter cannot set the description to Nothing.
            ' Assigning an empty string is the way to blank it.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            Dim origValue = Me.ItemModel.PersonaDsc
            If Me.ChangePropertyValue(Me.ItemModel.PersonaDsc, value, NameOf(Me.PersonaDsc)) Then Me.RaisePropertyChanged(NameOf(Me.PersonaDsc))
            Me.PropertyModified(NameOf(Me.PersonaDsc), origValue, True)
        End Set
    End Property

    Public ReadOnly Property PersonaDsc_Label As String
        Get
            Dim sLabel = ""
            If Me.UserGetLabelDsc(NameOf(PersonaDsc), sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString(NameOf(PersonaDsc), "Persona")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PersonaDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PersonaDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In Show mode an empty description hides the field. VB's "=" comparison
                        ' also treats a Nothing string as equal to "", so a missing value hides it
                        ' too. In every other mode the field stays visible so it can be filled in.
                        Case ViewModeEnum.Show : If Me.PersonaDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property PersonaDsc_ToolTip As String
        Get
            Dim sToolTip = Me.UserDefinedToolTip(NameOf(PersonaDsc))
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(PersonaDsc_ToolTip), "Enter Persona")
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblPersona", "PersonaFullDsc", MaxLength:=10000)>
    Public Property PersonaFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PersonaFullDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.PersonaFullDsc
            If LKPersonaViewModel Is Nothing = False Then Return LKPersonaViewModel.GetValue(Of String)("PersonaFullDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' As with PersonaDsc, Nothing values and an unloaded model leave the field untouched.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Exit Property
            Dim origValue = Me.ItemModel.PersonaFullDsc
            If Me.ChangePropertyValue(Me.ItemModel.PersonaFullDsc, value, NameOf(Me.PersonaFullDsc)) Then Me.RaisePropertyChanged(NameOf(Me.PersonaFullDsc))
            Me.PropertyModified(NameOf(Me.PersonaFullDsc), origValue, True)
        End Set
    End Property

    Public ReadOnly Property PersonaFullDsc_Label As String
        Get
            Dim sLabel = ""
            If Me.UserGetLabelDsc(NameOf(PersonaFullDsc), sLabel) = False Then sLabel = XperiosLanguage.GetLanguageString(NameOf(PersonaFullDsc), "Persona Full")
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property PersonaFullDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PersonaFullDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Same rule as PersonaDsc: in Show mode an empty or Nothing full
                        ' description hides the field.
                        Case ViewModeEnum.Show : If Me.PersonaFullDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property PersonaFullDsc_ToolTip As String
        Get
            Dim sToolTip = Me.UserDefinedToolTip(NameOf(PersonaFullDsc))
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString(NameOf(PersonaFullDsc_ToolTip), "Enter Persona Full")
            Return sToolTip
        End Get
    End Property

#End Region

#Region " Display Properties "

#Region " Core Properties "

    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "AB"
            ' The fallback order is a custom abbreviation, then the lookup's abbreviation, then
            ' one computed from DisplayName. With no lookup and DisplayName "Adding New Record",
            ' the result comes from CoreFunctions.GetAbbreviation of that text.
            Dim sAbbrevDsc = GetAbbrv()
            If sAbbrevDsc = "" Then
                If Me.LKViewModel Is Nothing Then
                    sAbbrevDsc = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    sAbbrevDsc = Me.LKViewModel.AbbrvDsc
                End If
            End If
            Return sAbbrevDsc
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The fallback order is a custom name, then the lookup's name, then PersonaDsc. For
            ' example, with no custom name, no lookup, an empty description and a model flagged
            ' IsAdded, the result is "Adding New Record".
            Dim sDisplayName = GetDisplayName()
            If sDisplayName = "" Then
                If Me.LKViewModel Is Nothing Then
                    sDisplayName = If(Me.PersonaDsc Is Nothing, "", Me.PersonaDsc)
                    If sDisplayName = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded Then sDisplayName = "Adding New Record"
                Else
                    sDisplayName = Me.LKViewModel.DisplayName
                End If
            End If
            Return sDisplayName
        End Get
    End Property
#End Region

#End Region

#Region " Lookups "

    Public ReadOnly Property LKPersonaViewModel As LKPersonaViewModel
        Get
            ' DirectCast returns Nothing when LKViewModel is Nothing. It throws
            ' InvalidCastException if LKViewModel holds a different lookup type.
            Return DirectCast(Me.LKViewModel, LKPersonaViewModel)
        End Get
    End Property

#End Region

#End Region

#Region " Events "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Assigned by SetParentExtractViewModel, which casts its argument to this same view model
    ''' type.
    ''' </summary>
    Private Property ParentExtractViewModel As PersonaViewModel

#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and complex flag are all assigned before InitialiseViewModel, so initialisation
    ''' runs with them already in place.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' This record has no lookup values to populate, so the step just reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, PersonaViewModel)
    End Sub

    ''' <summary>
    ''' There are no dependency lists to clear for this record.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' Routed through the Persona setter, so it only has an effect once an ItemModel is loaded, and
    ''' it records the change through PropertyModified.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.Persona = ID
    End Sub

    ''' <summary>
    ''' Gets a single record and base dependants by passing the record ID and dependants to include.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the ID so the overload below, which reads Me.ID, fetches this record.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Gets a single record and base dependants by passing the record ID and dependants to include.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before any awaited work so that later steps of the load can read it
        ' from the instance.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, a fresh reply is returned and the current model is kept as it
        ' is.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext
        Me.LookupsLoaded = Await Me.LoadLookupsAsync

        Me.BeforeGetItem()
        ' A new proxy is created per call, honouring UseMaster. The model is fetched by the ID
        ' already stored on the instance.
        Dim _Reply As ServerModelReplyContext(Of PersonaModel) = Await (New PersonaProxy(Me.UseMaster, False)).GetPersonaModelAsync(Me.ID)
        If _Reply.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' message, so callers need only check Success.
            If _Reply.Model Is Nothing Then
                _Reply.ResultInformation = ""
                _Reply.Success = False
                _Reply.ErrorContext = New ErrorContext(String.Format("Persona with ID {0} not found", Me.ID), "", "")
                Return _Reply.ToServerReplyContext
            End If

            ' The model is assigned before linked tables and after-load hooks run, because those
            ' steps work against ItemModel.
            Me.ItemModel = _Reply.Model

            Await Me.LoadLinkedTablesAsync

            Await Me.AfterGetItemAsync

            ' Cleared last so that values set while loading do not count as user edits.
            Me.Modified = False
        End If
        ' On failure ItemModel is left as it was, and the proxy's reply is passed back converted.
        Return _Reply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Get an associated LK record.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        ' The lookup row is fetched only once. If one is already attached, an empty reply is
        ' returned without calling the server.
        If Me.LKViewModel Is Nothing Then
            Using _PersonaProxy As New PersonaProxy(Me.UseMaster, False)
                Dim _Reply As ServerLKModelReplyContext(Of LKPersonaModel) = Await _PersonaProxy.PersonaLookupItemAsync(Me.ID)
                If _Reply.Success Then
                    Me.LKViewModel = New LKPersonaViewModel With {
                        .LKPersonaModel = _Reply.Model
                    }
                    ' Here this only sets LookupsLoaded, because LoadLookupsAsync has nothing to
                    ' load.
                    Await Me.LoadLookupsAsync()
                End If
                Return _Reply
            End Using
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Loads any linked tables
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' The record has no linked tables, so an already completed successful reply is returned.
        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext)

    End Function

    ''' <summary>
    ''' Saves the data for the extract.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' The pre-process hook can cancel the whole save before anything is sent.
        Dim _Reply As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync
        If _Reply.Success = False Then Return _Reply

        Dim _PersonaProxy = New PersonaProxy(Me.UseMaster, False)

        ' An unchanged model skips the server update and goes straight to the after-process hook,
        ' using the first hook's reply.
        If Me.ItemModel.IsAddedOrModifiedOrDeleted Then

            ' Perform any user defined tasks prior to the update
            _Reply = Await Me.BeforeUpdateUserCodeAsync
            ' UpdateStages and UpdateProgress each advance by one around the server call, for
            ' progress reporting.
            Me.UpdateStages += 1

            _Reply = Await _PersonaProxy.UpdatePersonaModelAsync(Me.ItemModel)
            Me.UpdateProgress += 1

            ' On failure, Modified and the model's change flags are left intact, so the edit can
            ' be retried.
            If _Reply.Success = False Then Return _Reply

            ' Perform any user defined tasks after to the update
            _Reply = Await Me.AfterUpdateUserCodeAsync
            If _Reply.Success = False Then Return _Reply

            ' Set the record card model back to unmodified
            Me.Modified = False

            ' Update lookup view model records.
            Dim LKVMC As LKPersonaViewModelCollection = Nothing
            ' The console's collection is used only when it holds persona lookups. Otherwise LKVMC
            ' stays Nothing and UpdateLKDataAsync performs only the sync update or delete.
            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKPersonaViewModelCollection Then
                LKVMC = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKPersonaViewModelCollection)
            End If

            ' This must run before AcceptAllChanges, because it reads the Was* flags to decide
            ' between add, modify and delete.
            Await Me.UpdateLKDataAsync(_PersonaProxy, LKVMC)
            If LKVMC IsNot Nothing Then LKVMC.RefreshLookupList()
            Me.RaisePropertyChanged(NameOf(Me.LKViewModel))

            ' Accept any model changes
            Me.ItemModel.AcceptAllChanges()

        End If

        ' The after-process hook runs only if every earlier step succeeded.
        If _Reply.Success Then
            _Reply = Await Me.AfterUpdateProcessUserCodeAsync
        End If
        Return _Reply

    End Function

    ''' <summary>
    ''' Used to update LK table data depending upon action type.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal PersonaProxy As PersonaProxy, ByVal LKPersonaViewModelCollection As LKPersonaViewModelCollection) As Task

        ' A modified record takes this branch as well as an added one; the sync copy carries the
        ' four lookup fields.
        If Me.ItemModel.WasAddedOrModified Then
            ' Lookup has been added so add if to the lookup viewmodel list.
            Dim _LKModel As New PersonaModel With {
            .Persona = Me.Persona,
            .PersonaDsc = Me.PersonaDsc,
            .PersonaFullDsc = Me.PersonaFullDsc,
            .Archive = Me.Archive
        }
            Await PersonaProxy.UpdatePersonaToSyncAsync(True, _LKModel)
            If LKPersonaViewModelCollection IsNot Nothing Then
                ' The lookup row is re-read from the server so the on-screen collection holds
                ' server-side values, not just local ones.
                Dim _LKReply = Await PersonaProxy.PersonaLookupItemAsync(Me.Persona)
                If _LKReply.Success AndAlso _LKReply.Model IsNot Nothing Then
                    ' A new record gets a new lookup view model that is appended and made current.
                    ' An edited record instead has its existing entry, found by matching ID, given
                    ' the fresh model.
                    If Me.ItemModel.WasAdded Then
                        If LKPersonaViewModelCollection.VMLK IsNot Nothing Then
                            Dim vm As New LKPersonaViewModel With {
                            .LKPersonaModel = _LKReply.Model
                        }
                            LKPersonaViewModelCollection.VMLK.Add(vm)
                            Await LKPersonaViewModelCollection.SetCurrentLKViewModelAsync(vm)
                        End If
                    Else
                        ' Entries whose ID is not in the list are left alone. No entry is created
                        ' for a modified record.
                        If LKPersonaViewModelCollection IsNot Nothing AndAlso LKPersonaViewModelCollection.VMLK IsNot Nothing Then
                            Dim vm = LKPersonaViewModelCollection.VMLK.Where(Function(x) x.ID = Me.Persona).FirstOrDefault
                            If vm IsNot Nothing Then
                                vm.LKPersonaModel = _LKReply.Model
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            ' On delete the entry is removed from the list first. If the filtered list is then
            ' empty, the current lookup is cleared; otherwise the selection is reset to -1.
            Dim vm As LKPersonaViewModel = Nothing
            If LKPersonaViewModelCollection IsNot Nothing Then
                vm = LKPersonaViewModelCollection.VMLK.Where(Function(x) x.ID = Me.Persona).FirstOrDefault
                Dim Model = vm?.LKPersonaModel
                LKPersonaViewModelCollection.VMLK.Remove(vm)
                If LKPersonaViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKPersonaViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKPersonaViewModelCollection.SetSelectedAsync(-1)
                End If

            End If
            ' The sync delete runs whether or not a lookup collection was supplied.
            Await PersonaProxy.DeletePersonaToSyncAsync(True, Me.Persona)
        End If

    End Function

    ''' <summary>
    ''' Used to update LK table data depending upon action type.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal PersonaProxy As PersonaProxy) As Task
        ' Same sync logic as the other overload, but no on-screen lookup collection is touched.
        If Me.ItemModel.WasAddedOrModified Then
            ' Lookup has been added so add if to the lookup viewmodel list.
            Dim _LKModel As New PersonaModel With {
                .Persona = Me.Persona,
                .PersonaDsc = Me.PersonaDsc,
                .PersonaFullDsc = Me.PersonaFullDsc,
                .Archive = Me.Archive
            }
            Await PersonaProxy.UpdatePersonaToSyncAsync(True, _LKModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await PersonaProxy.DeletePersonaToSyncAsync(True, Me.Persona)
        End If
    End Function

    ''' <summary>
    ''' Load any lookups required.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' There are no lookups to load, so the flag is set and True is returned as a completed
        ' task.
        Me.LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

#Region "User Authorisation Permissions"

#End Region

End Class
