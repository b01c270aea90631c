' Wraps one faculty record for binding on a record-card screen, reading each field from the loaded
' model or, when none is loaded, from the lookup view model. Setters write through the base
' class's change tracking and directly dereference ItemModel, so a model must be loaded by GetItem
' or the design path before any field is assigned. GetItem loads lookups, runs the before and
' after hooks around the proxy fetch, and then resets the modified state. Save checks OKToSave,
' runs the user hooks around UpdateFacultyAsync, and then calls UpdateLKData. UpdateLKData pushes
' sync rows and keeps any loaded faculty lookup collection in step with the saved record.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.ViewModels
Imports System.ComponentModel
''' <summary>
''' The view model class that wraps and operates on a FacultyModel instance.
''' </summary> 
Public Class FacultyViewModel
    Inherits RecordCardBaseViewModel(Of FacultyModel)

#Region "Model Properties"
    ''' <summary>
    ''' The getter checks sources in a fixed order: the design-mode value, then the loaded
    ''' ItemModel, then the lookup view model's "ID" column. The setter has no such fallback and
    ''' needs ItemModel to be set.
    ''' </summary>
    <VSEditor("tblFaculty", "Faculty")>
    Public Property Faculty As System.Guid
        Get
            'Provide a design mode value - could be imported from a Xaml file
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Faculty
            End If

            If LKFacultyViewModel IsNot Nothing Then
                Return LKFacultyViewModel.GetValue(Of System.Guid)("ID")
            End If

            Return Nothing
        End Get
        Set(value As System.Guid)
            ' The old value is captured before ChangePropertyValue so that PropertyModified
            ' receives the value from before the edit.
            Dim temp = ItemModel.Faculty
            If ChangePropertyValue(ItemModel.Faculty, value, "Faculty") Then
                RaisePropertyChanged("Faculty")
            End If
            ' This runs even when ChangePropertyValue reports no change, so every assignment is
            ' recorded through PropertyModified.
            PropertyModified(Of System.Guid)(NameOf(Faculty), temp, True)
        End Set
    End Property


    Public ReadOnly Property Faculty_Label() As String
        Get
            Dim Text As String = ""
            ' UserGetLabelDsc fills Text by reference when it returns True. Otherwise the label
            ' comes from the ensemble text table for this field name.
            If Not UserGetLabelDsc("Faculty", Text) Then
                Text = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            End If
            Return Text
        End Get
    End Property

    Public ReadOnly Property Faculty_Visible() As Boolean
        Get
            ' Hidden and Visible from the user hook are final. Automatic yields True in both view
            ' modes, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("Faculty")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Faculty_ToolTip() As String
        Get
            Dim Text As String = UserDefinedToolTip("Faculty")
            ' An empty user tooltip falls back to the fixed prompt, so a hook cannot blank the
            ' tooltip out.
            If Text = "" Then Text = "Enter Faculty"
            Return Text
        End Get
    End Property


    ''' <summary>
    ''' Reads use the same order as Faculty: design value, then ItemModel, then the lookup's
    ''' "FacultyDsc" column. The attribute caps editor input at 50 characters.
    ''' </summary>
    <VSEditor("tblFaculty", "FacultyDsc", MaxLength:=50)>
    Public Property FacultyDsc As System.String
        Get
            'Provide a design mode value - could be imported from a Xaml file
            If Bootstrapper.isDesignMode Then
                Return "(FacultyDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.FacultyDsc
            End If

            If LKFacultyViewModel IsNot Nothing Then
                Return LKFacultyViewModel.GetValue(Of String)("FacultyDsc")
            End If

            Return Nothing
        End Get
        Set(value As System.String)
            ' A Nothing assignment is dropped without a change notification or a PropertyModified
            ' call, so clearing the field needs an empty string.
            If value Is Nothing Then Exit Property
            Dim temp = ItemModel.FacultyDsc
            If ChangePropertyValue(ItemModel.FacultyDsc, value, "FacultyDsc") Then
                RaisePropertyChanged("FacultyDsc")
            End If
            PropertyModified(Of String)(NameOf(FacultyDsc), temp, True)
        End Set
    End Property


    Public ReadOnly Property FacultyDsc_Label() As String
        Get
            Dim Text As String = ""
            If Not UserGetLabelDsc("FacultyDsc", Text) Then
                Text = EnsembleViewModel.GetTextString("FacultyDsc", "Faculty")
            End If
            Return Text
        End Get
    End Property

    Public ReadOnly Property FacultyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FacultyDsc")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Automatic
                    If ViewMode = ViewModeEnum.View Then
                        ' With Automatic visibility in View mode, an empty description hides the
                        ' field. VB string equality treats Nothing as equal to "", so a missing
                        ' value hides it as well.
                        If FacultyDsc = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FacultyDsc_ToolTip() As String
        Get
            Dim Text As String = UserDefinedToolTip("FacultyDsc")
            If Text = "" Then Text = "Enter FacultyDsc"
            Return Text
        End Get
    End Property


#End Region

#Region "ILKViewModel"
    Public ReadOnly Property AbbrvDsc As System.String
        Get
            'Provide a design mode value - could be imported from a Xaml file
            If Bootstrapper.isDesignMode Then
                Return "AB"
            End If
            ' A user-code abbreviation from GetAbbrv wins. If it is empty, the lookup view model
            ' supplies the abbreviation, and without one it is derived from DisplayName.
            Dim res As String = GetAbbrv()
            If res = "" Then
                If LKViewModel Is Nothing Then
                    res = Core.CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    res = LKViewModel.AbbrvDsc
                End If
            End If
            Return res
        End Get
    End Property


    Public ReadOnly Property DisplayName As System.String
        Get
            ' The fallback chain is: GetDisplayName, then the lookup's DisplayName, then
            ' FacultyDsc, then "Adding New Record" for a model that IsAdded reports as new. A
            ' loaded, non-new record with no description yields "". Save uses this text in its
            ' progress message.
            Dim res As String = GetDisplayName()
            If res = "" Then
                If LKViewModel Is Nothing Then
                    res = CoreFunctions.IIf(Of String)(FacultyDsc Is Nothing, "", FacultyDsc)
                    If res = "" Then
                        If ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                            res = "Adding New Record"
                        End If
                    End If
                Else
                    res = LKViewModel.DisplayName
                End If
            End If
            Return res
        End Get
    End Property


#End Region
#Region "Properties"
    Public ReadOnly Property FormWidth() As Integer
        Get
            ' Only a positive user width is used. For example, a hook returning 0 or -5 gives the
            ' default of 800.
            If Me.UserGetFormWidth() > 0 Then
                Return Me.UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight() As Integer
        Get
            ' Same rule as FormWidth, with a default height of 300.
            If Me.UserGetFormHeight() > 0 Then
                Return Me.UserGetFormHeight()
            End If
            Return 300
        End Get
    End Property
#End Region
#Region "Binding Targets"
    Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKFacultyViewModel)
#End Region
#Region " Constructors "
#Region "Foreign key Lookup ViewModels"
    ''' <summary>
    ''' Exposes the base LKViewModel with its lookup type, which the Faculty and FacultyDsc getters
    ''' read when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKFacultyViewModel As LKFacultyViewModel
        Get
            Return LKViewModel
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The parent constructor
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ViewModel As Core.ViewModels.ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' When no explicit view model is passed, the record-card parent also serves as
        ' ParentViewModel.
        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If
    End Sub
    ''' <summary>
    ''' Loads the collections with values from previously loaded Lookup viewmodels.  This should be called from the parent viewmodel immeadiately after loading the lkviewmodels. 
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides Function SetLookupValues() As Boolean
        ' No lookup collections exist for this record, so the method always reports success.
        Dim result As Boolean = True

        Return result
    End Function

    ''' <summary>
    ''' Nothing to clear, because this record has no dependent lists.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub
    ''' <summary>
    ''' A function that can be implemented in a developer partial class to load linked tables into the model
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub
    Public Overrides Sub SetRecordID(ID As System.Guid)
        ' Goes through the Faculty setter, so ItemModel must already exist and the assignment is
        ' recorded through PropertyModified.
        Me.Faculty = ID
    End Sub

    ''' <summary>
    ''' Design mode ViewModel.
    ''' </summary>
    Public Shared ReadOnly Property FacultyViewModel_DesignMode() As FacultyViewModel
        Get
            ' Builds a bound instance with an empty model and an empty lookup so designers can
            ' render every property without a server.
            Dim result As New FacultyViewModel()

            Dim model As New FacultyModel()
            result.ItemModel = model
            Dim LKmodel As New LKFacultyModel()
            Dim LKvm As New LKFacultyViewModel()
            LKvm.LKFacultyModel = LKmodel
            result.LKViewModel = LKvm
            Return result
        End Get
    End Property

#End Region
#Region "Get Item Methods"
    ''' <summary>
    ''' Gets Faculty item by the primary key value
    ''' </summary> 
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Sets the key that the parameterless overload passes to the proxy, then delegates to it.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim returnvalue As ServerModelReplyContext(Of FacultyModel)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base reports that no refresh is needed, a fresh reply is returned and neither
        ' the hooks nor the proxy run.
        If UpdateRequired = False Then
            Return New ServerReplyContext
        End If

        ' Lookups load before BeforeGetItem and the fetch, so hook code can rely on LookupsLoaded.
        LookupsLoaded = Await LoadLookups()
        Me.BeforeGetItem()

        Dim proxy = New FacultyProxy
        returnvalue = Await proxy.GetFacultyAsync(ID, False)
        If returnvalue.Success Then
            ' A successful call that returns no model is turned into a failure with a "not found"
            ' error naming the requested ID.
            If returnvalue.Model Is Nothing Then
                returnvalue.ResultInformation = ""
                returnvalue.Success = False
                returnvalue.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("Faculty with ID {0} not found", ID), "", "")
                Return returnvalue.ToServerReplyContext
            End If

            ItemModel = returnvalue.Model
            ' Linked tables and AfterGetItem both run after ItemModel is assigned, so they see the
            ' new record.
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name raises a change notification for every property so all
            ' bindings re-read. Modified is then reset so that loading does not count as an edit.
            RaisePropertyChanged("")
            Modified = False

        End If
        Return returnvalue.ToServerReplyContext
    End Function
    ''' <summary>
    ''' Gets corresponding LK item for this Faculty model.
    ''' </summary> 
    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        Dim returnvalue As ServerLKModelReplyContext(Of LKFacultyModel)
        ' Returns a fresh reply without a server call when a lookup view model is already held.
        If LKViewModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Using proxy = New FacultyProxy
            ' Looks up by the current ID. Only on success is a new lookup view model built from
            ' the returned row, followed by LoadLookups.
            returnvalue = Await proxy.FacultyLookupItemAsync(ID, False)
            If returnvalue.Success Then
                ' The returned faculty lookup row is used.
                LKViewModel = New LKFacultyViewModel With {.LKFacultyModel = returnvalue.Model}
                Await LoadLookups()
            End If
            Return returnvalue
        End Using
    End Function

#End Region
#Region "Update Methods"
    ''' <summary>
    ''' Saves active Faculty into the database
    ''' </summary> 
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each step runs only if the previous reply succeeded. EndScreenUpdate runs whenever the
        ' screen update was started, even if a later step fails.
        Dim returnvalue = OKToSave()
        If returnvalue.Success Then
            StartScreenUpdate("Updating " & DisplayName, 0)

            returnvalue = Await BeforeUpdateUserCode()
            If returnvalue.Success = True Then

                Dim proxy = New FacultyProxy
                ' An unchanged model skips the server update, and the reply from
                ' BeforeUpdateUserCode is returned as the result.
                If ItemModel.IsAddedOrModifiedOrDeleted Then

                    ' The stage and progress counters drive the screen-update progress display
                    ' around the single server call.
                    UpdateStages += 1
                    returnvalue = Await proxy.UpdateFacultyAsync(ItemModel, False)
                    UpdateProgress += 1
                    If returnvalue.Success = True Then
                        Dim vmLK As LKFacultyViewModelCollection = Nothing
                        ' The console's current lookup collection is used only when it is a
                        ' faculty collection. Otherwise vmLK stays Nothing and only sync rows are
                        ' written.
                        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKFacultyViewModelCollection Then
                            vmLK = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If

                        returnvalue = Await AfterUpdateUserCode()
                        If returnvalue.Success = True Then
                            Modified = False
                            ' UpdateLKData runs before AcceptAllChanges because it branches on the
                            ' model's WasAdded, WasModified and WasDeleted flags.
                            Await UpdateLKData(proxy, vmLK)
                            If vmLK IsNot Nothing Then

                                vmLK.RefreshLookupList()
                            End If
                            ' Notifies bindings of LKViewModel once the lookup data has been
                            ' refreshed.
                            RaisePropertyChanged("LKViewModel")
                            ItemModel.AcceptAllChanges()
                        End If
                    End If
                End If

            End If
            EndScreenUpdate()
        End If
        Return returnvalue
    End Function
    ''' <summary>
    ''' Updates the LK collection after a Faculty item is updated or inserted
    ''' </summary>
    ''' <param name="FacultyProxy">The proxy instance (may contain a transaction for updating this faculty and the LK faculty)</param>
    ''' <param name="LKFacultyViewModelCollection">the LKFacultyCollection object</param>
    Public Async Function UpdateLKData(FacultyProxy As FacultyProxy, LKFacultyViewModelCollection As LKFacultyViewModelCollection) As Task
        ' For an added or modified record, a sync row is built from the current key, description
        ' and Archive values and sent through the same proxy.
        If ItemModel.WasAddedOrModified Then
            Dim sm As New Tortenix.Models.syncFacultyModel
            sm.Faculty = Faculty
            sm.FacultyDsc = FacultyDsc
            sm.Archive = Archive

            Await FacultyProxy.UpdateFacultyToSyncAsync(True, sm, False)
            'Check for Faculty being an LK Parent...
            If LKFacultyViewModelCollection IsNot Nothing Then
                ' Re-reads this record's lookup row so the on-screen list shows the saved values.
                ' A failed or empty reply leaves the collection unchanged.
                Dim result = Await FacultyProxy.FacultyLookupItemAsync(Faculty, False)
                If result.Success AndAlso result.Model IsNot Nothing Then
                    Dim LKItem = result.Model
                    ' A new record is appended only when the collection's list is loaded. For a
                    ' modified record, the matching entry's model is replaced instead.
                    If ItemModel.WasAdded Then
                        If LKFacultyViewModelCollection.vmLK IsNot Nothing Then
                            'Only update the viewmodel collection if this is currently loaded - otherwise its unnecessary
                            LKFacultyViewModelCollection.vmLK.Add(New LKFacultyViewModel With {.LKFacultyModel = LKItem})
                        End If
                    Else 'Otherwise modified...
                        ' Entries are matched on the lookup ID equal to the record key. With no
                        ' match, the collection is left as it is.
                        Dim match = LKFacultyViewModelCollection.vmLK.Where(Function(lk) lk.ID = Faculty).FirstOrDefault
                        If match IsNot Nothing Then
                            match.LKFacultyModel = LKItem
                        End If
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted Then
            ' This local variable shadows the class's LKViewModel property within the delete
            ' branch.
            Dim LKViewModel As LKFacultyViewModel = Nothing
            Dim LKFacultyItem As LKFacultyModel
            If LKFacultyViewModelCollection IsNot Nothing Then
                ' For a delete, the matching lookup entry is removed from the loaded list before
                ' the delete sync call is sent.
                LKViewModel = LKFacultyViewModelCollection.vmLK.Where(Function(lk) lk.ID = Faculty).FirstOrDefault
                LKFacultyItem = LKViewModel.LKFacultyModel
                LKFacultyViewModelCollection.vmLK.Remove(LKViewModel)
            End If

            Await FacultyProxy.DeleteFacultyToSyncAsync(True, Faculty, False)

        End If
    End Function
    ''' <summary>
    ''' Updates the LK collection after a Faculty item is updated or inserted
    ''' </summary>
    ''' <param name="FacultyProxy">The proxy instance (may contain a transaction for updating this faculty and the LK faculty)</param>
    Public Async Function UpdateLKData(FacultyProxy As FacultyProxy) As Task
        ' This overload writes only the sync row or sync delete and leaves every lookup collection
        ' untouched.
        If ItemModel.WasAddedOrModified Then
            Dim sm As New Tortenix.Models.syncFacultyModel
            sm.Faculty = Faculty
            sm.FacultyDsc = FacultyDsc
            sm.Archive = Archive

            Await FacultyProxy.UpdateFacultyToSyncAsync(True, sm, False)
        ElseIf ItemModel.WasDeleted Then
            Await FacultyProxy.DeleteFacultyToSyncAsync(True, Faculty, False)

        End If
    End Function
#End Region
#Region "Lookup Loading"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to fetch, so the flag is set and a completed True is returned at
        ' once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class 'FacultyViewModel
