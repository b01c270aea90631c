' Presents one faculty record (its key, a description and an optional manager) to a record card.
' Each value is read from the full ItemModel when one is loaded, otherwise from the lighter lookup
' view model, and is written back only into ItemModel. Each field has label, visibility and
' tooltip companions that try user customisations first, then fall back to language strings or
' view-mode rules. GetItemAsync loads the model through FacultyProxy. SaveDataAsync wraps the
' proxy update in user-code hooks, then UpdateLKDataAsync pushes the result into the sync lookup
' and the console's lookup list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class FacultyViewModel
    Inherits RecordCardBaseViewModel(Of FacultyModel)

#Region "Property Values"

    ''' <summary>
    ''' The getter checks the designer first so no model is touched. After that the full ItemModel
    ''' wins over LKFacultyViewModel, whose key column is "ID". With neither, Nothing yields the
    ''' Guid type's default value.
    ''' </summary>
    <VSEditor("tblFaculty", "Faculty")> Public Property Faculty As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Faculty
            ElseIf Me.LKFacultyViewModel IsNot Nothing Then
                Return Me.LKFacultyViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            Dim oldvalue As Guid = Nothing

            ' Without an ItemModel the assignment is silently dropped. A key can only be written
            ' while a full record is loaded.
            If Me.ItemModel IsNot Nothing Then
                oldvalue = Me.ItemModel.Faculty
                ' PropertyChanged is raised only when ChangePropertyValue returns True.
                ' PropertyModified is still called with the previous value on every assignment,
                ' even an unchanged one.
                If Me.ChangePropertyValue(Me.ItemModel.Faculty, value, "Faculty") Then
                    RaisePropertyChanged(NameOf(Faculty))
                End If
                PropertyModified(NameOf(Faculty), oldvalue, True)
            End If
        End Set
    End Property


#End Region
#Region "Faculty Label Support"

    Public ReadOnly Property Faculty_Label As String
        Get
            Dim label = ""
            ' A user-defined label returned through the second argument takes precedence.
            ' Otherwise the language string keyed by the property name is used, with "Faculty" as
            ' its default.
            If UserGetLabelDsc(NameOf(Faculty), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(Faculty), "Faculty")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Faculty_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code overrides everything. Notspecified shows the
            ' key in every view mode, and any other enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(Faculty))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Inquiry
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Faculty_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(Faculty))
            ' An empty user tooltip falls back to the language key "Faculty_ToolTip".
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString(NameOf(Faculty) & "_ToolTip", "Enter Faculty")
            End If
            Return ToolTip

        End Get
    End Property
#End Region

#Region "Property Values"

    ''' <summary>
    ''' The attribute maps the property to column FacultyDsc of tblFaculty with a 50-character
    ''' limit.
    ''' </summary>
    <VSEditor("tblFaculty", "FacultyDsc", MaxLength:=50)> Public Property FacultyDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FacultyDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FacultyDsc
            ElseIf Me.LKFacultyViewModel IsNot Nothing Then
                Return Me.LKFacultyViewModel.GetValue(Of String)("FacultyDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            Dim oldvalue As String = Nothing

            ' Unlike the Faculty and Manager setters, this one ignores Nothing. A description can
            ' be set to "" but never to Nothing through the view model.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                oldvalue = Me.ItemModel.FacultyDsc
                If Me.ChangePropertyValue(Me.ItemModel.FacultyDsc, value, "FacultyDsc") Then
                    RaisePropertyChanged(NameOf(FacultyDsc))
                End If
                PropertyModified(NameOf(FacultyDsc), oldvalue, True)
            End If
        End Set
    End Property


#End Region
#Region "FacultyDsc Label Support"

    Public ReadOnly Property FacultyDsc_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc(NameOf(FacultyDsc), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(FacultyDsc), "Faculty")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property FacultyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FacultyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Inquiry
                            ' VB's string equality treats Nothing as "", so in Inquiry mode both a
                            ' blank and a missing description hide the field.
                            If Me.FacultyDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FacultyDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(FacultyDsc))
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString(NameOf(FacultyDsc) & "_ToolTip", "Enter Faculty")
            End If
            Return ToolTip

        End Get
    End Property
#End Region

#Region "Property Values"

    ''' <summary>
    ''' Manager is nullable, so no manager is a valid state. The lookup view model supplies it from
    ''' its "Manager" column when no full record is loaded.
    ''' </summary>
    <VSEditor("tblFaculty", "Manager")> Public Property Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Manager.HasValue Then
                    Return Me.ItemModel.Manager
                Else
                    Return Nothing
                End If
            ElseIf Me.LKFacultyViewModel IsNot Nothing Then
                Return Me.LKFacultyViewModel.GetValue(Of Guid?)("Manager")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            Dim oldvalue As Guid? = Nothing

            If Me.ItemModel IsNot Nothing Then
                oldvalue = Me.ItemModel.Manager
                If Me.ChangePropertyValue(Me.ItemModel.Manager, value, "Manager") Then
                    RaisePropertyChanged(NameOf(Manager))
                    ' Manager_Visible is re-raised here because in Inquiry mode its result depends
                    ' on whether a manager is set.
                    RaisePropertyChanged(NameOf(Manager_Visible))
                End If
                PropertyModified(NameOf(Manager), oldvalue, True)
            End If
        End Set
    End Property


#End Region
#Region "Manager Label Support"

    Public ReadOnly Property Manager_Label As String
        Get
            Dim label = ""
            If UserGetLabelDsc(NameOf(Manager), label) = False Then
                label = XperiosLanguage.GetLanguageString(NameOf(Manager), "Manager")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The tick box reflects whether Manager has a value, so it is derived and needs no field of
    ''' its own.
    ''' </summary>
    Public Property Manager_IsChecked As Boolean
        Get
            Return Manager.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is captured before Manager changes, so PropertyModified receives the
            ' box's previous checked value.
            Dim oldValue = Me.Manager.HasValue
            If value = False Then
                ' Unticking goes through the Manager setter, which records its own modification
                ' and notifications before the box's own ones below.
                Me.Manager = Nothing
            Else
                ' Ticking keeps the chosen manager; only an empty box stays empty.
                If Not Me.Manager.HasValue Then Me.Manager = Nothing
            End If
            ' These notifications and the modification entry are raised unconditionally, even when
            ' the box's state did not actually change.
            RaisePropertyChanged(NameOf(Manager_IsChecked))
            RaisePropertyChanged(NameOf(Manager_Visible))
            PropertyModified(NameOf(Manager_IsChecked), oldValue, True)
        End Set
    End Property


    Public ReadOnly Property Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Inquiry
                            ' In Inquiry mode an empty manager is hidden rather than shown blank.
                            ' In every other mode it stays visible so it can be filled in.
                            If Not Me.Manager.HasValue Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Manager_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip(NameOf(Manager))
            If ToolTip = "" Then
                ' An empty user tooltip falls back to the language key "Manager_ToolTip".
                ToolTip = XperiosLanguage.GetLanguageString(NameOf(Manager) & "_ToolTip", "Enter Manager")
            End If
            Return ToolTip

        End Get
    End Property
#End Region

#Region "Abbreviation - Not a field"
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If

            ' A custom abbreviation from GetAbbrv wins. Otherwise the lookup view model's
            ' abbreviation is used, and only without one is it derived from DisplayName.
            Dim Abbv As String = GetAbbrv()

            If Abbv = "" Then
                If Me.LKViewModel Is Nothing Then
                    Abbv = CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    Abbv = Me.LKViewModel.AbbrvDsc
                End If
            End If

            Return Abbv
        End Get
    End Property
#End Region
#Region "Display Name - Not a field"

    ''' <summary>
    ''' Priority is GetDisplayName, then the lookup view model's name, then FacultyDsc, then "Adding
    ''' New Record". For example, a new record with a blank description shows "Adding New Record",
    ''' while an existing record with a blank description returns "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim dispName As String = GetDisplayName()
            If dispName = "" Then
                If Me.LKViewModel Is Nothing Then
                    dispName = Me.FacultyDsc
                    ' The description is normalised from Nothing to "" so the emptiness check
                    ' below and the returned name never carry Nothing.
                    If dispName Is Nothing Then dispName = ""
                    If dispName = "" Then
                        If Me.ItemModel IsNot Nothing Then
                            If Me.ItemModel.IsAdded Then
                                dispName = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    dispName = Me.LKViewModel.DisplayName
                End If
            End If
            Return dispName
        End Get
    End Property

#End Region
#Region "Lookup ViewModels"

    ''' <summary>
    ''' Exposes the base LKViewModel as its faculty-specific type, for the getters that fall back to
    ''' lookup columns.
    ''' </summary>
    Public ReadOnly Property LKFacultyViewModel As LKFacultyViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property


#End Region

    Private Property ParentExtractViewModel As FacultyViewModel


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Root, parent and the complex flag are assigned before the base initialisation, so that
    ''' initialisation runs with them already in place.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        MyBase.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Faculty has no lookup values to populate, so this always reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean


        Return True
    End Function

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The argument is typed as the base interface but stored in a FacultyViewModel property,
        ' so the conversion happens at this assignment.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()

    End Sub


    ''' <summary>
    ''' Goes through the Faculty setter, so the ID only takes effect once an ItemModel exists and is
    ''' logged as a modification.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.Faculty = ID
    End Sub


    Public Overloads Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        Me.ID = ID
        ' MyClass binds to this class's parameterless overload even if a derived class overrides
        ' it, so the ID just stored is the one loaded.
        Return Await MyClass.GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of Core.ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no refresh is needed, an empty reply is returned and the current model is kept.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded before the fetch. In this class LoadLookupsAsync always returns True.
        Me.LookupsLoaded = Await LoadLookupsAsync()
        Me.BeforeGetItem()

        Dim ctx = Await New DataProxy.FacultyProxy(Me.UseMaster, False).GetFacultyModelAsync(Me.ID)
        ' A failed fetch passes through unchanged. A successful fetch with no model is turned into
        ' a failure below, with a not-found message that includes the ID.
        If ctx.Success = False Then Return ctx.ToServerReplyContext
        If ctx.Model Is Nothing Then
            ctx.ResultInformation = ""
            ctx.Success = False
            ctx.ErrorContext = New ErrorContext(String.Format("Faculty with ID {0} not found", Me.ID), "", "")
            Return ctx.ToServerReplyContext
        End If
        ' The model must be assigned before linked tables and the after-get hook run, since both
        ' work on the loaded record.
        Me.ItemModel = ctx.Model
        Await LoadLinkedTablesAsync()
        Await AfterGetItemAsync()
        ' Modified is cleared last, so changes made by the hooks during loading do not leave the
        ' record marked dirty.
        Me.Modified = False
        Return ctx.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        Dim ctx As ServerLKModelReplyContext(Of LKFacultyModel)
        ' The lookup is fetched only once. On failure LKViewModel stays Nothing, so the next call
        ' tries again.
        If Me.LKViewModel Is Nothing Then
            Using proxy = New DataProxy.FacultyProxy(Me.UseMaster, False)
                ctx = Await proxy.FacultyLookupItemAsync(Me.ID)
                If ctx.Success Then
                    Me.LKViewModel = New LKFacultyViewModel With {.LKFacultyModel = ctx.Model}
                    Await LoadLookupsAsync()
                End If
                Return ctx
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Faculty has no linked tables, so this completes at once with an empty reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' If the pre-process hook fails, its context is returned as is and nothing is sent to the
        ' server.
        Dim saveCTX = Await Me.BeforeUpdateProcessUserCodeAsync()
        If saveCTX.Success = True Then
            Using proxy = New DataProxy.FacultyProxy(Me.UseMaster, False)
                ' A record that is neither added, modified nor deleted skips the proxy update, but
                ' the post-process hook below still runs.
                If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                    saveCTX = Await Me.BeforeUpdateUserCodeAsync()
                    ' UpdateStages and UpdateProgress advance by one around the single proxy call,
                    ' so progress tracking sees one stage for this record.
                    Me.UpdateStages += 1
                    saveCTX = Await proxy.UpdateFacultyModelAsync(Me.ItemModel)
                    Me.UpdateProgress += 1
                    If saveCTX.Success Then
                        saveCTX = Await Me.AfterUpdateUserCodeAsync()
                        If saveCTX.Success Then
                            MyBase.Modified = False
                            Dim lst As LKFacultyViewModelCollection = Nothing
                            ' The console's lookup list is used only when it holds faculties.
                            ' Otherwise lst stays Nothing and UpdateLKDataAsync only updates the
                            ' sync lookup.
                            If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKFacultyViewModelCollection Then
                                lst = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                            End If
                            Await Me.UpdateLKDataAsync(proxy, lst)
                            If lst IsNot Nothing Then
                                lst.RefreshLookupList()
                            End If

                            Me.RaisePropertyChanged(NameOf(LKViewModel))
                            ' Changes are accepted only after UpdateLKDataAsync, because that
                            ' method reads the WasAddedOrModified and WasDeleted flags to pick its
                            ' branch.
                            Me.ItemModel.AcceptAllChanges()

                        End If
                    End If
                End If

                If saveCTX.Success Then
                    saveCTX = Await Me.AfterUpdateProcessUserCodeAsync()
                End If
            End Using
        End If

        Return saveCTX
	End Function
    ''' <summary>
    ''' Keeps the lookup data in step with the saved record. Added or modified records are sent to
    ''' the sync lookup and refreshed in the on-screen list. Deleted records are removed from the
    ''' list and deleted from the sync lookup.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal FacultyProxy As DataProxy.FacultyProxy, ByVal LKFacultyViewModelCollection As LKFacultyViewModelCollection) As Task

        'Update lookup details if required

        If Me.ItemModel.WasAddedOrModified Then
            ' Only the three lookup columns and Archive are copied into a new FacultyModel, so the
            ' sync update carries no other fields.
            Dim lk As New FacultyModel With {
                .Faculty = Me.Faculty,
                .FacultyDsc = Me.FacultyDsc,
                .Manager = Me.Manager
            }
            lk.Archive = Me.Archive

            Await FacultyProxy.UpdateFacultyToSyncAsync(True, lk)
            If LKFacultyViewModelCollection IsNot Nothing Then
                ' The lookup item is re-read from the server, so the list shows the server's
                ' lookup shape rather than local values.
                Dim tmpLK = Await FacultyProxy.FacultyLookupItemAsync(Me.Faculty)
                If tmpLK.Success AndAlso tmpLK.Model IsNot Nothing Then
                    Dim LKModel = tmpLK.Model
                    ' A new record is appended to the list and made current. An existing one is
                    ' found by key, and only its model is replaced, which keeps its position and
                    ' selection.
                    If Me.ItemModel.WasAdded Then
                        If LKFacultyViewModelCollection.VMLK IsNot Nothing Then
                            Dim LKView As New LKFacultyViewModel With {.LKFacultyModel = LKModel}
                            LKFacultyViewModelCollection.VMLK.Add(LKView)    '(Remember the added record is not set as current)
                            Await LKFacultyViewModelCollection.SetCurrentLKViewModelAsync(LKView)       'Set added record as current
                        End If
                    Else
                        If LKFacultyViewModelCollection IsNot Nothing AndAlso LKFacultyViewModelCollection.VMLK IsNot Nothing Then
                            Dim V = LKFacultyViewModelCollection.VMLK.Where(Function(l) l.ID = Me.Faculty).FirstOrDefault
                            If V IsNot Nothing Then
                                V.LKFacultyModel = LKModel
                            End If
                        End If
                    End If

                End If
            End If

        ElseIf Me.ItemModel.WasDeleted Then

            Dim LK As LKFacultyViewModel = Nothing

            If LKFacultyViewModelCollection IsNot Nothing Then
                LK = LKFacultyViewModelCollection.VMLK.Where(Function(l) l.ID = Me.Faculty).FirstOrDefault
                Dim LKModel = If(LK Is Nothing, Nothing, LK.LKFacultyModel)
                LKFacultyViewModelCollection.VMLK.Remove(LK)
                ' The filtered count is checked after removal. An empty filtered view clears the
                ' current item, while any remaining rows just reset the selection to -1.
                If LKFacultyViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKFacultyViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKFacultyViewModelCollection.SetSelectedAsync(-1)
                End If

            End If

            'Cancel the LK if being deleted, as will only be marked deleted in LK which we don't want
            Await FacultyProxy.DeleteFacultyToSyncAsync(True, Me.Faculty)

        End If

    End Function

    ''' <summary>
    ''' Overload for callers without an on-screen list. It performs only the sync-lookup update or
    ''' delete, with the same branch choice as the other overload.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal FacultyProxy As DataProxy.FacultyProxy) As Task

        'Update lookup details if required

        If Me.ItemModel.WasAddedOrModified Then
            Dim lk As New FacultyModel With {
                .Faculty = Me.Faculty,
                .FacultyDsc = Me.FacultyDsc,
                .Manager = Me.Manager
            }
            lk.Archive = Me.Archive

            Await FacultyProxy.UpdateFacultyToSyncAsync(True, lk)

        ElseIf Me.ItemModel.WasDeleted Then
            'Cancel the LK if being deleted, as will only be marked deleted in LK which we don't want
            Await FacultyProxy.DeleteFacultyToSyncAsync(True, Me.Faculty)

        End If

    End Function


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Faculty has no lookups of its own, so the flag is set and True returned at once. This
        ' makes GetItemAsync's LookupsLoaded assignment always True.
        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function


End Class
